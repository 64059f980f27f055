Imports Xunit

' Patients and families through PatientFactory, PatientDBLayer and FamilyDBLayer on a fresh
' database: register, update, move, small edits, find, counters.
<Collection("Database")>
Public Class PatientTests

    ''' <summary>
    ''' The shared fixture is injected and unused. Isolation comes from the unique surnames and
    ''' codes each test makes for itself.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>A new patient with a last name unique to the test, saved through PatientDBLayer.</summary>
    Friend Shared Function Register(ByVal first As String, Optional ByVal familyId As Integer = Integer.MaxValue) As PatientDetails
        ' The new patient is cast to PatientDetails so its detail fields can be filled in before
        ' saving.
        Dim p As PatientDetails = CType(PatientFactory.createNewPatient(), PatientDetails)
        p.name.firstName = first
        ' "T" plus ten GUID hex digits gives an eleven-character surname no other test shares.
        ' Name searches then return only this patient.
        p.name.lastName = "T" & Guid.NewGuid().ToString("N").Substring(0, 10)
        p.DOB = New Date(1980, 5, 17)
        p.sex = "F"
        p.rAddr.addr1 = "1 Main St"
        p.rAddr.suburb = "Hobart"
        p.ctcDet.mobile = "0412345678"
        ' Integer.MaxValue is the default and, as the first test shows, makes the save create a
        ' new family with this patient as head. A real family ID adds the patient to that family
        ' instead.
        p.FamilyID = familyId
        ' The save fills in p.ID and p.FamilyID, and callers use both.
        PatientDBLayer.save(p)
        Return p
    End Function

    <Fact>
    Public Sub RegisterNewPatientMakesHeadOfNewFamily()
        Dim p As PatientDetails = Register("Anna")
        Assert.True(p.ID > 0)
        ' After the save, the placeholder has been replaced by a real family ID.
        Assert.True(p.FamilyID > 0 AndAlso p.FamilyID <> Integer.MaxValue)

        Dim back As PatientDetails = PatientDBLayer.getPatientDetailsByID(p.ID)
        ' Text is stored upper-cased, so every read-back compares against the upper-case form.
        Assert.Equal("ANNA", back.name.firstName)
        Assert.Equal(p.name.lastName.ToUpper(), back.name.lastName)
        Assert.Equal(New Date(1980, 5, 17), back.DOB)
        Assert.Equal("1 MAIN ST", back.rAddr.addr1)
        Assert.Equal(p.FamilyID, back.FamilyID)
        Assert.True(back.IsHead)
        Assert.False(back.isInactive)
        ' PatientNumber is separate from ID and is set on save. Later tests search by it.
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
        ' Saving with the Integer.MaxValue marker moves the patient into a new family, even though
        ' it already had one.
        PatientDBLayer.save(h)
        Dim moved As PatientDetails = PatientDBLayer.getPatientDetailsByID(head.ID)
        Assert.NotEqual(head.FamilyID, moved.FamilyID)
        Assert.True(moved.IsHead)
        ' After the move the old family must have exactly one head.
        Dim heads As PatientCollection = PatientDBLayer.getHeadByFamilyID(head.FamilyID)
        Assert.Equal(1, heads.Count)
        Assert.Equal(member.ID, heads.Item(0).ID)
        ' The FAMILY row keeps a copy of the head's first name, and it follows headship to the new
        ' head.
        Assert.Equal("MIA", ExecuteScalar("select FAMILY_HEAD_FNAME from FAMILY where FAMILY_ID = " & head.FamilyID))

        ' The member joins the head's new family and is not its head.
        Dim m As PatientDetails = PatientDBLayer.getPatientDetailsByID(member.ID)
        m.FamilyID = moved.FamilyID
        ' The target family already has a head, so the joining member does not take headship, as
        ' the HeadID check shows.
        PatientDBLayer.save(m)
        Dim fam As Family = PatientDBLayer.getFamilyByPatID(member.ID)
        Assert.Equal(moved.FamilyID, fam.FamilyID)
        Assert.Equal(head.ID, fam.HeadID)
        Assert.Equal(2, fam.Patients.Count)
    End Sub

    <Fact>
    Public Sub SmallEditsReachTheRow()
        Dim p As PatientDetails = Register("Edit")
        ' Each of these calls writes one or a few columns by patient ID or object, with no full
        ' save of p. The single read-back below checks all of them.
        PatientDBLayer.UpdateMobile(p.ID, "0499000111")
        PatientDBLayer.updateBloodGroup(p.ID, "AB+")
        PatientDBLayer.UpdatePatientMedicare(p.ID, "2123456701", "2")
        p.isInactive = True
        PatientDBLayer.updateInactive(p)
        p.OccupationNotes = "night shifts"
        p.Dwelling = "flat"
        PatientDBLayer.savePatientOccDetails(p)
        ' DNACount reads 1 after one call, so counts start at 0 and rise by 1. APPCount therefore
        ' goes 1, 2, and the call with False brings it back to 1.
        PatientDBLayer.UpdateDNACount(p.ID)
        PatientDBLayer.UpdateAPPCount(p.ID)
        PatientDBLayer.UpdateAPPCount(p.ID)
        PatientDBLayer.UpdateAPPCount(p.ID, False)
        ' The lower-case DVA number is read back upper-cased.
        PatientDBLayer.UpdatePatientDVA(p.ID, "qx123456")
        PatientDBLayer.SetLastCheck(p.ID, New Date(2026, 1, 2))
        ' The stored status "1" reads back as PatientPCEHRStatus.Registered.
        PatientDBLayer.UpdatePCEHRStatus(p.ID, "1")
        PatientDBLayer.UpdatePCEHRConsent(p.ID, True)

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
        Assert.Equal("QX123456", back.DVANo)
        ' IHILastCheck is nullable, hence .Value.
        Assert.Equal(New Date(2026, 1, 2), back.IHILastCheck.Value)
        Assert.Equal(PatientPCEHRStatus.Registered, back.PCEHRStatus)
        Assert.True(PatientDBLayer.GetPCEHRConsent(p.ID))
    End Sub

    <Fact>
    Public Sub HeadAddressGoesToTheWholeFamily()
        Dim head As PatientDetails = Register("Addr")
        Dim member As PatientDetails = Register("Kid", head.FamilyID)
        Dim h As PatientDetails = PatientDBLayer.getPatientDetailsByID(head.ID)
        h.rAddr.addr1 = "9 New Rd"
        ' Called for the head, this copies the head's residential address onto the other family
        ' members.
        PatientDBLayer.UpdateFamilyAddress(h)
        Assert.Equal("9 NEW RD", PatientDBLayer.getPatientDetailsByID(member.ID).rAddr.addr1)

        ' A member who is not head changes nothing.
        Dim m As PatientDetails = PatientDBLayer.getPatientDetailsByID(member.ID)
        m.rAddr.addr1 = "1 Other Rd"
        ' Only the head's row is checked here: its address must be unchanged.
        PatientDBLayer.UpdateFamilyAddress(m)
        Assert.Equal("9 NEW RD", PatientDBLayer.getPatientDetailsByID(head.ID).rAddr.addr1)
    End Sub

    <Fact>
    Public Sub FindByNameNumberAndMedicarePrefix()
        Dim p As PatientDetails = Register("Finn")
        PatientDBLayer.UpdatePatientMedicare(p.ID, "3987654321", "1")
        ' Mixed-case "Finn" still matches the upper-cased stored name. The result is a 1-based
        ' Collection of Patient.
        Dim byName As Collection = PatientFactory.getPatientsByLastFirstName(p.name.lastName, "Finn")
        Assert.Equal(1, byName.Count)
        Assert.Equal(p.ID, CType(byName(1), Patient).ID)
        ' With True, the first eight characters of the surname work as a prefix and still find
        ' only this patient.
        Assert.Equal(1, PatientFactory.getPatientsByLastName(p.name.lastName.Substring(0, 8), True).Count)

        ' The arguments used here are surname, Medicare prefix and patient number, in that order.
        ' A Medicare prefix that does not match excludes the patient even when the surname
        ' matches.
        Dim found As PatientCollection = PatientDBLayer.search("", p.name.lastName, "398765", "", "")
        Assert.Equal(1, found.Count)
        Assert.Equal(p.ID, found.Item(0).ID)
        Dim num As Integer = PatientDBLayer.getPatientNumber(p.ID)
        Assert.Equal(p.ID, PatientDBLayer.search("", "", "", CStr(num), "").Item(0).ID)
        Assert.Equal(0, PatientDBLayer.search("", p.name.lastName, "111", "", "").Count)
        Assert.Equal(p.ID, PatientFactory.getPatientById(p.ID).ID)
    End Sub
    <Fact>
    Public Sub HealthFundsSaveLoadAndDelete()
        Dim fundId As String = "F" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' A PARTICIPANT row with a unique ID gives GetHealthFundByParticipantID a fund to load by
        ' that ID.
        ExecuteSql("insert into PARTICIPANT (PARTICIPANT_ID, PARTICIPANT_NAME) values ('" & fundId & "', 'Test Fund')")
        Dim p As PatientDetails = Register("Fund")
        Dim phf As New PatientHealthFund
        phf.HealthFund = ParticipantDBLayer.GetHealthFundByParticipantID(fundId)
        phf.FundMembershipNum = "m123"
        phf.DtExpiry = New Date(2030, 1, 31)
        p.HealthFunds.add(phf)
        ' The first save inserts the fund and sets phf.ID.
        PatientDBLayer.SaveHealthFunds(p)
        Assert.True(phf.ID > 0)

        phf.FundUPI = "upi9"
        ' The second save, with the ID already set, updates the same row, so the read-back still
        ' counts one fund.
        PatientDBLayer.SaveHealthFunds(p)
        Dim back As PatientHealthFundCollection = PatientDBLayer.RetrieveHealthFunds(p)
        Assert.Equal(1, back.Count)
        Assert.Equal("Test Fund", back(0).HealthFundName)
        ' Membership number and UPI are stored upper-cased.
        Assert.Equal("M123", back(0).FundMembershipNum)
        Assert.Equal("UPI9", back(0).FundUPI)
        Assert.Equal(New Date(2030, 1, 31), back(0).DtExpiry)

        PatientDBLayer.DeleteHealthFund(back(0))
        Assert.Equal(0, PatientDBLayer.RetrieveHealthFunds(p).Count)
    End Sub

    <Fact>
    Public Sub WarningPickListMergeRenamesPatientWarnings()
        Dim p As PatientDetails = Register("Warn")
        ' The six-character tag keeps both pick-list texts unique in the shared database.
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim primary As New PickListItem With {.Number = PickListType.Warninig, .Text = "Asthma " & tag}
        Dim typo As New PickListItem With {.Number = PickListType.Warninig, .Text = "Astma " & tag}
        Dim wl As PickList = PickListFactory.getInstance().getPickList(PickListType.Warninig)
        wl.Add(primary)
        wl.Add(typo)
        ' Saving the warning list assigns IDs to the two new items.
        PickListFactory.getInstance().savePickLists(PickListType.Warninig)
        Assert.True(primary.ID > 0 AndAlso typo.ID > 0)
        ' The patient's warning is inserted directly, using the misspelt text in upper case.
        ExecuteSql("insert into PATIENT_WARNING (PATIENT_ID, PATIENT_WARNING_NAME) values (" & p.ID & ", 'ASTMA " & tag & "')")

        ' Primary is the target and is also in the merge list. The merge renames warnings that use
        ' the typo text to the primary's text, deletes the typo item and keeps the primary.
        PickListFactory.Merge(PickListType.Warninig, primary, New ArrayList From {primary, typo})
        Assert.Equal("ASTHMA " & tag, ExecuteScalar("select PATIENT_WARNING_NAME from PATIENT_WARNING where PATIENT_ID = " & p.ID))
        Assert.Equal(0, CInt(ExecuteScalar("select count(*) from PICKLIST where PICKLIST_ID = " & typo.ID)))
        Assert.Equal(1, CInt(ExecuteScalar("select count(*) from PICKLIST where PICKLIST_ID = " & primary.ID)))
    End Sub

    <Fact>
    Public Sub DueReminderMakesCurrentReminders()
        Dim due As PatientDetails = Register("Due")
        Dim none As PatientDetails = Register("None")
        ' The only reminder for this patient is already past due, so it counts as current for both
        ' PatientFactory and PatientDBLayer. The other patient has none.
        ExecuteSql("insert into PATIENT_REMINDER (PATIENT_ID, PATIENT_REMINDER_NAME, PATIENT_REMINDER_DUE_DATE) values (" & due.ID & ", 'FLU', '2020-03-01')")
        Dim d As Patient = PatientFactory.getPatientById(due.ID)
        Assert.True(d.HasCurrentReminders)
        ' With a single reminder, NextDateReminder is its due date.
        Assert.Equal(New Date(2020, 3, 1), PatientDBLayer.getPatientDetailsByID(due.ID).NextDateReminder)
        Assert.False(PatientFactory.getPatientById(none.ID).HasCurrentReminders)
        Assert.False(PatientDBLayer.getPatientDetailsByID(none.ID).HasCurrentReminders)
    End Sub

    <Fact>
    Public Sub MoneyOwedByPatientFamilyAndAgency()
        Dim head As PatientDetails = Register("Owe")
        Dim kid As PatientDetails = Register("Kid", head.FamilyID)
        Dim agency As String = "G" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        ' The next value from the GEN_APPOINTMENT_ID generator gives an appointment ID that the
        ' first bill can reference.
        Dim appt As Integer = CInt(ExecuteScalar("select gen_id(GEN_APPOINTMENT_ID, 1) from rdb$database"))
        ExecuteSql("insert into APPOINTMENT (APPOINTMENT_ID, PATIENT_ID, APPOINTMENT_FOR_DATE, APPOINTMENT_PROCEDURE, APPOINTMENT_DOCTOR_CODE) values (" & appt & ", " & head.ID & ", '2026-01-10', 'CONSULT', 'DR1')")
        ' Bill kinds in BILL_IND_FAMILY_AGENCY: the head has individual bills of 80 (30 paid) and
        ' 50 (fully paid); the kid has an unpaid family bill of 40 and an unpaid agency bill of
        ' 100.
        Dim bill As String = "insert into BILL (BILL_ID, APPOINTMENT_ID, BILL_PATIENT_ID, BILL_DATE, BILL_TOTAL, BILL_PAID_AMOUNT, BILL_PAID, BILL_IND_FAMILY_AGENCY, BILL_TO_AGENCY_CODE, BILL_FOR_LNAME, BILL_FOR_FNAME) values (gen_id(GEN_BILL_ID, 1), "
        ExecuteSql(bill & appt & ", " & head.ID & ", '2026-01-10', 80, 30, 'P', 'I', null, 'OWE', 'ANN')")
        ExecuteSql(bill & "null, " & head.ID & ", '2026-01-11', 50, 50, 'F', 'I', null, 'OWE', 'ANN')")
        ExecuteSql(bill & "null, " & kid.ID & ", '2026-01-12', 40, 0, 'N', 'F', null, 'KID', 'BO')")
        ExecuteSql(bill & "null, " & kid.ID & ", '2026-01-13', 100, 0, 'N', 'A', '" & agency & "', 'KID', 'BO')")

        ' 80 - 30 = 50 is the only open individual amount; the fully paid bill adds nothing.
        Assert.Equal(50D, PatientDBLayer.GetAmtDue(head.ID))
        Dim own As DataTable = PatientDBLayer.showOutstandings(head.ID)
        Assert.Equal(1, own.Rows.Count)
        ' "Bill For" is built as last name, comma, first name.
        Assert.Equal("OWE, ANN", own.Rows(0)("Bill For"))
        ' With True, the list gains one more row beyond the head's own bill.
        Assert.Equal(2, PatientDBLayer.showOutstandings(head.ID, True).Rows.Count)
        ' Only the agency bill carries this agency code, giving 100.
        Assert.Equal(100D, AgencyDBLayer.getTotaltoDate("", agency))

        Dim fin As Collection = PatientDBLayer.getFinDetails(head.ID, head.FamilyID)
        ' The expected values match these sums: 80 + 50 = 130 billed to the head, 50 owing on it,
        ' and 50 + 40 = 90 once the kid's family bill is added.
        Assert.Equal(130D, CDec(fin(1)))
        Assert.Equal(50D, CDec(fin(3)))
        Assert.Equal(90D, CDec(fin(7)))

        Dim stats As ApptFinColls = PatientDBLayer.getApptStats(head.ID)
        ' Only the bill tied to an appointment counts, and 80 is its total.
        Assert.Equal(1, stats.Count)
        Assert.Equal(80D, stats(0).Amt)
    End Sub
    <Fact>
    Public Sub CallerIdNameFromNewestSmsInEitherNumberForm()
        ' A random eight-digit tail keeps these phone numbers apart from other rows.
        Dim n As String = CStr(New Random().Next(10000000, 99999999))
        Dim sms As String = "insert into SMS (SMS_ID, SMS_PHONE, PATIENT_NAME, SMS_SENTDATETIME) values (gen_id(GEN_SMS_ID, 1), "
        ExecuteSql(sms & "'614" & n & "', 'OLD NAME', '2026-01-01 10:00:00')")
        ExecuteSql(sms & "'614" & n & "', 'NEW NAME', '2026-02-01 10:00:00')")
        ExecuteSql(sms & "'05" & n & "', 'LANDLINE NAME', '2026-02-01 10:00:00')")
        ' The lookup matches a number written with leading "0" against the stored "61" form and
        ' the reverse. Among matches, the newest SMS_SENTDATETIME wins.
        Assert.Equal("NEW NAME", PatientDBLayer.GetPateintName("04" & n))
        Assert.Equal("LANDLINE NAME", PatientDBLayer.GetPateintName("615" & n))
        ' No SMS row matches, so the result is Nothing.
        Assert.Null(PatientDBLayer.GetPateintName("616" & n))
    End Sub
    <Fact>
    Public Sub FormSearchParsesLastCommaFirstAndWildcards()
        Dim p As PatientDetails = Register("Fiona")
        Dim other As PatientDetails = Register("Fiona")
        PatientDBLayer.UpdatePatientMedicare(p.ID, "4123456789", "1")

        Dim c As New CustomControls.CustomControlCollection()
        c.Add(New CustomControls.CTextBox With {.Name = "txtSPName", .Text = p.name.lastName & ", fi*"})
        ' "Surname, fi*" splits into an exact surname and a first-name prefix. The second Fiona
        ' has a different surname and is left out.
        Dim found As PatientCollection = PatientDBLayer.search(c)
        Assert.Equal(1, found.Count)
        Assert.Equal(p.ID, found.Item(0).ID)

        ' PatientDBLayer matches a surname exactly unless it holds "*"; PatientFactory always
        ' matches it as a prefix.
        c = New CustomControls.CustomControlCollection()
        ' Nine characters are shorter than the eleven-character surname, so only a prefix match
        ' can find the patient.
        c.Add(New CustomControls.CTextBox With {.Name = "txtSPName", .Text = p.name.lastName.Substring(0, 9)})
        Assert.Equal(0, PatientDBLayer.search(c).Count)
        Assert.Equal(1, PatientFactory.search(c).Count)
        c = New CustomControls.CustomControlCollection()
        c.Add(New CustomControls.CTextBox With {.Name = "txtSPName", .Text = p.name.lastName.Substring(0, 9) & "*"})
        Assert.Equal(1, PatientDBLayer.search(c).Count)

        c = New CustomControls.CustomControlCollection()
        c.Add(New CustomControls.CTextBox With {.Name = "txtSPName", .Text = p.name.lastName & ", f*"})
        ' A Medicare prefix with "*" combined with the name narrows the result to p.
        c.Add(New CustomControls.CTextBox With {.Name = "txtSPMedicare", .Text = "412345*"})
        Dim byBoth As Patients = PatientFactory.search(c)
        Assert.Equal(1, byBoth.Count)
        Assert.Equal(p.ID, byBoth(0).ID)

        Dim num As Integer = PatientDBLayer.getPatientNumber(other.ID)
        ' Contains is used because a number search may return other patients as well.
        Assert.Contains(PatientFactory.search(CStr(num)).Cast(Of Patient)(), Function(x) x.ID = other.ID)
    End Sub
    <Fact>
    Public Sub Above65IsStrictlyOlderThan65Years()
        Dim old As PatientDetails = Register("Old")
        Dim young As PatientDetails = Register("Young")
        ' dateadd sets birth dates exactly 66 and 65 years before today. Turning 65 today is not
        ' enough to be included.
        ExecuteSql("update PATIENT set PATIENT_DOB = dateadd(-66 year to current_date) where PATIENT_ID = " & old.ID)
        ExecuteSql("update PATIENT set PATIENT_DOB = dateadd(-65 year to current_date) where PATIENT_ID = " & young.ID)
        Dim found As Patients = PatientFactory.GetPatientsAbove65()
        Assert.Contains(found.Cast(Of Patient)(), Function(x) x.ID = old.ID)
        Assert.DoesNotContain(found.Cast(Of Patient)(), Function(x) x.ID = young.ID)
    End Sub

    <Fact>
    Public Sub AgeGoesUpOnTheBirthdayNotBefore()
        ' Thirty years old tomorrow: still 29, eleven months past the last birthday.
        Dim p As New PatientDetails
        p.DOB = Today.AddYears(-30).AddDays(1)
        Assert.Equal(29, p.Age)
        ' StrAge shows whole years plus the months since the last birthday.
        Assert.Equal("29 Yrs 11 Mths", p.StrAge)
    End Sub

    <Fact>
    Public Sub MarkingAPatientDeceasedStoresThemInactive()
        ' The saved patient is reloaded so the full stored record is what gets edited and saved
        ' again.
        Dim p As PatientDetails = PatientDBLayer.getPatientDetailsByID(Register("Dec").ID)
        p.Deceased = True
        ' Saving with Deceased set also stores the patient as inactive.
        PatientDBLayer.save(p)
        Dim back As PatientDetails = PatientDBLayer.getPatientDetailsByID(p.ID)
        Assert.True(back.Deceased)
        Assert.True(back.isInactive)
    End Sub
End Class
