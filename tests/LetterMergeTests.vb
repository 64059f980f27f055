Imports TXTextControl
Imports Xunit

''' <summary>
''' A letter template loaded into the text control (the stand-in in stubs/) and merged through
''' LetterDocument and the field providers: the fields in the text and in a header are replaced by
''' their values, and a field no provider knows is removed.
''' </summary>
<Collection("Database")>
Public Class LetterMergeTests

    ''' <summary>
    ''' The shared database fixture for the "Database" collection. Tests call its RunScript to
    ''' insert rows with raw SQL where no save method is used.
    ''' </summary>
    Private ReadOnly db As TestDatabase

    ''' <summary>
    ''' xUnit hands in the collection fixture, so every test class in the "Database" collection
    ''' works against the same instance.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
        db = fixture
    End Sub

    <Fact>
    Public Sub MergeReplacesTheTemplatesFieldsInTheTextAndTheHeader()
        ' The header holds a long-date field. The body holds a short-date field and a field whose
        ' provider "Nobody" matches none. The assertions below expect that unknown field to
        ' vanish, result text and all.
        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        tmp.setContent("{\rtf1\ansi{\fonttbl{\f0 Arial;}}" & _
            "{\header Printed {\field{\*\fldinst MERGEFIELD DateLong}{\fldrslt <Miscellaneous:Date (long)>}}\par}" & _
            "Seen on {\field{\*\fldinst MERGEFIELD Date}{\fldrslt <Miscellaneous:Date>}}" & _
            "{\field{\*\fldinst MERGEFIELD Thing}{\fldrslt <Nobody:Thing>}}.\par Regards\par}")
        Dim tx As New TextControl

        ' No record ids are passed because the date fields need no database row. The pick-list
        ' test passes False as the last argument and must answer selection forms. Here True is
        ' passed and no form handler is set up.
        Dim doc As LetterDocument = LetterDocument.LoadLetterFromTemplate(tx, tmp, Nothing, True)
        doc.Merge()

        ' "\par" comes back as vbCrLf, and the unknown field leaves nothing, so the "." follows
        ' the date directly. The escaped slash in "dd\/MM\/yyyy" keeps a literal "/" whatever the
        ' culture's date separator.
        Assert.Equal("Seen on " & Today.ToString("dd\/MM\/yyyy") & "." & vbCrLf & "Regards" & vbCrLf, tx.Text)
        Dim header As String = ""
        ' The header's text is not part of tx.Text, so it is gathered from every header and footer
        ' of every section.
        For Each s As Section In tx.Sections
            For Each h As HeaderFooter In s.HeadersAndFooters
                header &= h.Text
            Next
        Next
        ' In an English culture, a letter merged on 3 February 2020 would give "Printed Mon,
        ' February 03 2020" followed by vbCrLf.
        Assert.Equal("Printed " & Today.ToString("ddd',' MMMM dd yyyy") & vbCrLf, header)
    End Sub

    <Fact>
    Public Sub MergeFillsThePatientsFieldsFromTheDatabase()
        ' The patient is registered as "anna". The expected "Anna" shows the first name is
        ' title-cased on the way out. The 17/05/1980 birth date is the one Register stores.
        Dim p As PatientDetails = PatientTests.Register("anna")
        Dim ref As New Referral
        ref.PatientID = p.ID
        ref.ProviderTitle = "Dr"
        ref.ProviderFamilyName = "Osler"
        ref.Address1 = "9 Hill St"
        ref.ReferralPeriodType = HWSCommon.Enums.ReferralPeriodType.Indefinite
        ref.ReferralIssueDt = New Date(2020, 2, 3)
        ref.Active = True
        ' An active referral saved for the patient supplies the three Referral fields. The merge
        ' is given only the patient's id and reaches the referral through it.
        ReferralDBLayer.Save(ref)
        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        ' Each field's instruction name is an arbitrary letter. The expected values follow the
        ' "<Provider:Field>" text in the field result, which names what is merged.
        tmp.setContent("{\rtf1\ansi Dear {\field{\*\fldinst MERGEFIELD F}{\fldrslt <Patient Demographics:First Name>}} " & _
            "{\field{\*\fldinst MERGEFIELD S}{\fldrslt <Patient Demographics:Surname>}}, " & _
            "born {\field{\*\fldinst MERGEFIELD D}{\fldrslt <Patient Demographics:DOB>}}, " & _
            "referred by {\field{\*\fldinst MERGEFIELD R}{\fldrslt <Patient Demographics:Referral Doctor>}} " & _
            "({\field{\*\fldinst MERGEFIELD A}{\fldrslt <Patient Demographics:Referral Doctor Address>}}) " & _
            "on {\field{\*\fldinst MERGEFIELD T}{\fldrslt <Patient Demographics:Referral Date>}}\par}")
        Dim ids As New ArrayList
        ids.Add(New RecordID(RecordIdType.PatientId, p.ID))
        Dim tx As New TXTextControl.TextControl

        LetterDocument.LoadLetterFromTemplate(tx, tmp, ids, True).Merge()

        ' The surname is expected lower-cased and then title-cased, so a stored "SMITH" would
        ' merge as "Smith".
        Dim surname As String = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(p.name.lastName.ToLower())
        ' The referral date 3 Feb 2020 appears as "03/02/2020". The referring doctor is the title
        ' and family name joined by a space.
        Assert.Equal("Dear Anna " & surname & ", born 17/05/1980, referred by Dr Osler (9 Hill St) on 03/02/2020" & vbCrLf, tx.Text)
    End Sub

    <Fact>
    Public Sub MergeDrawsEachProvidersFieldsFromItsOwnRecord()
        Dim p As PatientDetails = PatientTests.Register("Fay")
        ' The staff login is built from a prefix and the patient id, so each run creates a
        ' distinct doctor.
        Dim doctor As Integer = AppointmentTests.NewStaff("LMD" & p.ID)
        ' No start time is passed to Book. The expected "09:00" is the slot this booking gets,
        ' whereas the plain-text test passes 14.5 and expects "14:30".
        Dim appt As Appointment = AppointmentTests.Book(doctor, New Date(2031, 3, 4), p.ID)
        appt.Procedure = "Skin check"
        ' The procedure is saved after booking so that the stored appointment, reached by its id
        ' below, carries it.
        AppointmentFactory.saveAppointment(appt)
        Dim recall As AppRecall = RecallTests.NewRecall(p.ID, doctor, "Pap smear", New Date(2031, 6, 1))
        Dim addressee As New AddBook
        addressee.Suburb = "Devonport"
        ' Practice fields are read from the global modDeclare.mvar_practice, which is set here
        ' directly rather than loaded from a record id.
        modDeclare.mvar_practice = New Practice
        modDeclare.mvar_practice.Name = "Riverside Clinic"

        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        Dim fields As String() = {"Head of Family:Name", "Appointment:For Date", "Appointment:For Time From", "Appointment:Procedure",
            "Addressee:City", "MailMerge:Recall Reason", "Practice:Name"}
        ' The fields are separated by "|" so each merged value can be checked by its position.
        ' They become MERGEFIELDs F0 to F6, each with its "<Provider:Field>" as result text.
        tmp.setContent("{\rtf1\ansi " & String.Join("|", fields.Select(Function(f, i) "{\field{\*\fldinst MERGEFIELD F" & i & "}{\fldrslt <" & f & ">}}")) & "\par}")
        Dim ids As New ArrayList
        ids.Add(New RecordID(RecordIdType.PatientId, p.ID))
        ids.Add(New RecordID(RecordIdType.AppointmentId, appt.ID))
        ids.Add(New RecordID(RecordIdType.RecallId, recall.ID))
        ' The addressee has no database row. It rides on the record id's Object with id 0, and the
        ' merge takes the AddBook from there.
        ids.Add(New RecordID(RecordIdType.AddressId, 0) With {.Object = addressee})
        Dim tx As New TXTextControl.TextControl

        LetterDocument.LoadLetterFromTemplate(tx, tmp, ids, True).Merge()

        ' The expected casing differs by field. Head of Family comes out in upper case ("FAY
        ' ..."). Procedure and Recall Reason come out title-cased ("Skin check" becomes "Skin
        ' Check"). City and practice name stay as given.
        Assert.Equal(String.Join("|", {"FAY " & p.name.lastName.ToUpper(),
            "04/03/2031", "09:00", "Skin Check", "Devonport", "Pap Smear", "Riverside Clinic"}) & vbCrLf, tx.Text)
    End Sub

    <Fact>
    Public Sub MergeFillsTheDoctorsSmallAddressAndTheAddresseesSecondAddress()
        Dim p As PatientDetails = PatientTests.Register("Gwen")
        Dim doctor As Integer = AppointmentTests.NewStaff("LSA" & p.ID)
        ' The practice id is derived from the new staff id plus 800000, so it changes along with
        ' each run's new staff. The staff row is then pointed at that practice.
        db.RunScript("insert into PRACTICE (PRACTICE_ID, PRACTICE_ADDRESS1, PRACTICE_SUBURB, PRACTICE_STATE, PRACTICE_PCODE) values (" & doctor + 800000 & ", '2 QUAY ST', 'HOBART', 'TAS', '7000');" & vbLf & _
            "update STAFF set STAFF_PRACTICE_ID = " & doctor + 800000 & " where STAFF_ID = " & doctor & ";")
        Dim addressee As New AddBook
        ' The second address is given in lower case. The expected "Po Box 5" and "Sandy Bay" show
        ' these fields are title-cased on merge.
        addressee.SecondAddress1 = "po box 5"
        addressee.SecondSuburb = "sandy bay"
        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        tmp.setContent("{\rtf1\ansi {\field{\*\fldinst MERGEFIELD A}{\fldrslt <Doctor:Address Small>}}|" & _
            "{\field{\*\fldinst MERGEFIELD B}{\fldrslt <Addressee:Full Address (Second)>}}\par}")
        Dim ids As New ArrayList
        ids.Add(New RecordID(RecordIdType.AddressId, 0) With {.Object = addressee})
        ids.Add(New RecordID(RecordIdType.DoctorID, doctor))
        Dim tx As New TXTextControl.TextControl

        LetterDocument.LoadLetterFromTemplate(tx, tmp, ids, True).Merge()

        ' Address Small keeps one line: "address, suburb, state postcode", in the stored upper
        ' case. Full Address (Second) puts each part on its own line, ending in vbCrLf.
        Assert.Equal("2 QUAY ST, HOBART, TAS 7000|Po Box 5" & vbCrLf & "Sandy Bay" & vbCrLf, tx.Text)
    End Sub

    <Fact>
    Public Sub MergeOpensEachPickListWithItsLayoutAndFillsThePickedRecords()
        Dim p As PatientDetails = PatientTests.Register("Hana")
        Dim doctor As Integer = AppointmentTests.NewStaff("LPK" & p.ID)
        AppointmentTests.Book(doctor, New Date(2020, 7, 8), p.ID)
        RecallTests.NewRecall(p.ID, doctor, "Pap smear", New Date(2020, 9, 1))
        ' The vaccine care plan row is inserted with raw SQL. Its date falls in 2031.
        db.RunScript("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, PVCP_VM_NAME, PVCP_DATE_DUE) values (" & p.ID & ", 'MMR', '2031-01-01');")
        EncounterNoteDBLayer.Save(New EncounterNote With {.PatientID = p.ID, .NotesDate = New Date(2031, 1, 2), .Notes = "Chest clear"})
        HL7MessageProcessDBLayer.saveResults(InvestigationTests.ReceivedResult("LPK" & p.ID, -1, p))
        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        Dim fields As String() = {"Doctor:Lastname", "Appointment:For Date", "MailMerge:Recall Reason", "Immunisation:Vaccine Name",
            "Summary:Progress Notes (Selected)", "Summary:Investigation Results (Selected)"}
        tmp.setContent("{\rtf1\ansi " & String.Join("|", fields.Select(Function(f, i) "{\field{\*\fldinst MERGEFIELD F" & i & "}{\fldrslt <" & f & ">}}")) & "\par}")
        Dim ids As New ArrayList
        ids.Add(New RecordID(RecordIdType.PatientId, p.ID))
        Dim tx As New TXTextControl.TextControl
        ' The user ticks the patient's records, and the new doctor among the staff, in each list.
        Dim picked As New List(Of String)
        ' A Forms timer ticks on the UI message loop, which keeps running while Merge shows modal
        ' selection forms. Every 200 ms it answers whatever selection forms are open at that
        ' moment.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ' The open forms are copied with ToList first, because clicking
                                   ' Accept closes a form and changes OpenForms during the loop.
                                   For Each frm As CustomControls.FrmSelect In System.Windows.Forms.Application.OpenForms.OfType(Of CustomControls.FrmSelect)().ToList()
                                       picked.Add(frm.Text)
                                       ' Each selection form must hold exactly one grid with
                                       ' exactly one check column, named DTSelected or Selected.
                                       ' Single throws otherwise, and that fails the test.
                                       Dim grid As System.Windows.Forms.DataGridView = frm.Controls.OfType(Of System.Windows.Forms.DataGridView)().Single()
                                       Dim check As System.Windows.Forms.DataGridViewColumn = grid.Columns.Cast(Of System.Windows.Forms.DataGridViewColumn)().Single(Function(c) c.DataPropertyName = "DTSelected" OrElse c.DataPropertyName = "Selected")
                                       For Each r As System.Windows.Forms.DataGridViewRow In grid.Rows
                                           Dim row As DataRowView = TryCast(r.DataBoundItem, DataRowView)
                                           ' Rows that are not bound to a DataRowView, or whose
                                           ' table has no STAFF_ID column, are all ticked. In the
                                           ' doctor list, only the new doctor's row is ticked.
                                           If row Is Nothing OrElse Not row.Row.Table.Columns.Contains("STAFF_ID") OrElse CInt(row("STAFF_ID")) = doctor Then r.Cells(check.Index).Value = True
                                       Next
                                       frm.AcceptButton.PerformClick()
                                   Next
                                   ' Any frmUserDefinedVal prompt is closed unanswered so that the
                                   ' merge does not stay blocked on it.
                                   For Each frm As frmUserDefinedVal In System.Windows.Forms.Application.OpenForms.OfType(Of frmUserDefinedVal)().ToList()
                                       frm.Close()
                                   Next
                               End Sub
        ' The logged-on user is not a doctor, so the doctor is picked too.
        Dim before As StaffDetails = mv_staff
        ' A fresh login is made the current user, which brings up the doctor pick list. The
        ' previous user is put back in Finally so later tests see it unchanged.
        mv_staff = StaffFactory.getStaffDetailsById(LoginTests.NewLogin("Pw1").StaffID)
        ' The timer starts before Merge because Merge does not return while its selection forms
        ' are open.
        timer.Start()
        Try
            ' False here makes the merge open a pick list for each provider that needs records
            ' chosen.
            LetterDocument.LoadLetterFromTemplate(tx, tmp, ids, False).Merge()
        Finally
            ' Disposing stops the timer so it cannot click through forms opened by later tests.
            timer.Dispose()
            mv_staff = before
        End Try

        ' The titles are sorted because only which lists opened is checked, not their order. Six
        ' lists are expected, one per kind of picked record.
        Assert.Equal({"Select Appointment", "Select Doctor", "Select Immunisation", "Select Notes", "Select Pathology", "Select Recall"}, picked.OrderBy(Function(t) t))
        ' Selected notes and investigation results each span several lines, including blank ones
        ' and a rule line. The doctor's last name comes out title-cased as "Lpk" plus the id.
        Assert.Equal(String.Join(vbCrLf, {"Lpk" & p.ID & "|08/07/2020|Pap Smear|Mmr|", "02/01/2031", "Chest clear ",
            "|Haemoglobin normal.", "Comment: LPK" & p.ID, "", "", "_____________", "", "", "", ""}), tx.Text)
    End Sub

    <Fact>
    Public Sub PlainTextMergeReplacesEachProvidersFields()
        Dim p As PatientDetails = PatientTests.Register("Ines")
        Dim doctor As Integer = AppointmentTests.NewStaff("LPT" & p.ID)
        ' The 14.5 passed as the time is half past two in the afternoon, so the expected start is
        ' "14:30".
        Dim appt As Appointment = AppointmentTests.Book(doctor, New Date(2031, 5, 6), p.ID, 14.5)
        Dim ids As New RecordIDs
        ids.Add(New RecordID(RecordIdType.PatientId, p.ID))
        ids.Add(New RecordID(RecordIdType.DoctorID, doctor))
        ids.Add(New RecordID(RecordIdType.AppointmentId, appt.ID))
        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        ' An almost empty template is enough, since this test only uses the string overload of
        ' Merge.
        tmp.setContent("{\rtf1 \par}")
        Dim doc As LetterDocument = LetterDocument.LoadLetterFromTemplate(New TXTextControl.TextControl, tmp, Nothing, True)

        ' Plain-text fields use doubled angle brackets. The first name appears twice and is
        ' expected to be replaced in both places.
        Dim text As String = doc.Merge("<<Patient Demographics:First Name>>, <<Doctor:Lastname>> sees you on " & _
            "<<Appointment:For Date>> at <<Appointment:For Time From>>. <<Patient Demographics:First Name>>", ids, Nothing)

        Assert.Equal("Ines, Lpt" & p.ID & " sees you on 06/05/2031 at 14:30. Ines", text)
    End Sub

    <Fact>
    Public Sub MergeFillsTheDoctorAndClinicalFieldsFromThePatientsRecord()
        Dim p As PatientDetails = PatientTests.Register("Cleo")
        Dim doctor As Integer = AppointmentTests.NewStaff("LCD" & p.ID)
        ' The staff member gets a title and a practice whose suburb becomes Doctor:City "Sandy
        ' Bay". A Pap row with RESULT 1 is expected to print as "Negative".
        db.RunScript("insert into PRACTICE (PRACTICE_ID, PRACTICE_NAME, PRACTICE_SUBURB) values (" & doctor + 800000 & ", 'Bay Clinic', 'Sandy Bay');" & vbLf & _
            "update STAFF set STAFF_TITLE = 'Dr', STAFF_PRACTICE_ID = " & doctor + 800000 & " where STAFF_ID = " & doctor & ";" & vbLf & _
            "insert into PAP (PATIENT_ID, PAPDATE, RESULT) values (" & p.ID & ", '2030-02-03', 1);" & vbLf & _
            "insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, PVCP_VM_NAME, PVCP_DATE_DUE) values (" & p.ID & ", 'MMR', '2031-01-01');")
        Dim note As New EncounterNote
        note.PatientID = p.ID
        note.NotesDate = New Date(2031, 1, 2)
        note.Notes = "Chest clear"
        EncounterNoteDBLayer.Save(note)
        Dim weight As New PatientMeasure
        weight.PatientID = p.ID
        weight.MeaDate = New Date(2031, 1, 2)
        weight.GPCode = "WEIGHT"
        weight.ValStr1 = "70"
        PatientMeasureDBLayer.Save(weight)
        Dim allergies As New Allergies
        ' The allergy is created through the collection's AddNew, and the whole collection is
        ' passed to save. The same pattern is used for the medical history below.
        Dim a As Allergy = CType(allergies.AddNew(), Allergy)
        a.setPatientId(p.ID)
        a.AllergyName = "penicillin"
        a.Reaction = "rash"
        a.Active = True
        AllergyDBLayer.save(allergies)
        Dim histories As New MedicalHistories
        Dim mh As MedicalHistory = CType(histories.AddNew(), MedicalHistory)
        mh.setPatientId(p.ID)
        mh.Condition = "asthma"
        mh.HistoryDate = New Date(2001, 5, 1)
        MedicalHistoryDBLayer.save(histories)
        Dim habit As New PatientHabit
        habit.PatientID = p.ID
        habit.SmokingHabit = "smoker"
        habit.SmokingNoInDay = 10
        habit.SmokingFreq = "daily"
        habit.AlcoholConsumption = "social"
        PatientHabitDBLayer.savePatientHabit(habit)
        Dim obs As New Obstetric
        obs.PatientID = p.ID
        obs.PregnancyNo = 1
        obs.EDC = New Date(2031, 9, 1)
        Dim visit As New ObstetricRecord
        visit.RecordDate = New Date(2031, 1, 2)
        visit.BPSys = 110
        visit.BPDia = 70
        ' The visit is attached to the pregnancy before saving. The expected antenatal row shows
        ' only the date and "110/70" in the BP column.
        obs.AddRecord(visit)
        ObstetricDBLayer.Save(obs)
        HL7MessageProcessDBLayer.saveResults(InvestigationTests.ReceivedResult("LCD" & p.ID, -1, p))
        Dim session As New PrescriptionSession
        Dim rx As New PrescriptionItem
        rx.Name = "Amoxycillin"
        rx.Dosage = "1 capsule"
        session.AddItem(rx)
        session.SetPatientID(p.ID)
        session.SetDoctorID(doctor, "LCD" & p.ID)
        session.SetPrescriptionDate(New Date(2031, 1, 2))
        ' The prescription saved is the first one the session lists, after patient, doctor and
        ' date are set on the session.
        PrescriptionDBLayer.save(CType(session.ListOfPrescriptions(0), Prescription))
        ' The patient's first vaccine row is the MMR plan inserted above. Its PVCP_ID goes in as
        ' the ImmunID record that selects the vaccine being merged.
        Dim vaccine As Integer = CInt(PatientVaccineDBLayer.getPatientVaccinesbyPatientIDDT(p.ID).Rows(0)("PVCP_ID"))

        Dim tmp As New TemplateMaster
        tmp.TStreamTypeStr = "RichTextFormat"
        Dim fields As String() = {"Doctor:Name", "Doctor:Provider Number", "Doctor:City", "Immunisation:Vaccine Name",
            "Clinical Details:Allergies", "Clinical Details:History List", "Clinical Details:Pap Smears",
            "Clinical Details:Smoking", "Clinical Details:Alcohol", "Clinical Details:EDC", "Clinical Details:Antenatal Visits", "Clinical Details:Prescription List",
            "Summary:Progress Notes (All)", "Summary:Investigation Results (All)"}
        ' The Measurements field uses a HYPERLINK instruction whose target "WEIGHT" matches the
        ' measure's GPCode. The expected table has a WEIGHT column holding 70.
        tmp.setContent("{\rtf1\ansi " & String.Join("|", fields.Select(Function(f, i) "{\field{\*\fldinst MERGEFIELD F" & i & "}{\fldrslt <" & f & ">}}")) & _
            "|{\field{\*\fldinst HYPERLINK ""WEIGHT""}{\fldrslt <Clinical Details:Measurements>}}\par}")
        Dim ids As New ArrayList
        ids.Add(New RecordID(RecordIdType.PatientId, p.ID))
        ids.Add(New RecordID(RecordIdType.ImmunID, vaccine))
        Dim tx As New TXTextControl.TextControl
        ' No doctor is named: the letter is the logged-on doctor's.
        Dim before As StaffDetails = mv_staff
        ' The new doctor is made the current user for the merge and put back in Finally whatever
        ' happens.
        mv_staff = StaffFactory.getStaffDetailsById(doctor)
        Try
            LetterDocument.LoadLetterFromTemplate(tx, tmp, ids, True).Merge()
        Finally
            mv_staff = before
        End Try

        ' Tables come out as rows of tab-ended cells (shown here as ~).
        Assert.Equal(String.Join(vbCrLf, {"Dr Ann Lcd" & p.ID & "|2345671A|Sandy Bay|Mmr|Allergy~Reaction~", "PENICILLIN~RASH~",
            "|Date~Condition~", "01/05/2001~ASTHMA~", "|03/02/2030~Negative~",
            "|SMOKER 10 DAILY|SOCIAL|01/09/2031|Date~Gest~FH~BP~Weight~FHH~Urine~Oed~Presentation~Comment~", "02/01/2031~~~110/70~~~~~~~",
            "|Date~Name~Strength~Dosage/Freq~", "02/01/2031~AMOXYCILLIN~~1 CAPSULE ~",
            "|", "02/01/2031", "Chest clear ",
            "|Haemoglobin normal.", "Comment: LCD" & p.ID, "", "", "_____________", "", "",
            "|Date~WEIGHT~", "02/01/2031~70~", "", ""}), tx.Text.Replace(vbTab, "~"))
    End Sub

    <Fact>
    Public Sub AgeIsAMonthShortOfTheWholeYearsWhileTheBirthDayIsStillAhead()
        Dim t As New DataTable
        t.Columns.Add("PATIENT_DOB", GetType(Date))
        Dim r As DataRow = t.Rows.Add(Today.AddYears(-6).AddDays(1))
        ' The birth date lies six years back plus one day, so the sixth birthday is tomorrow. That
        ' makes five whole years and eleven whole months. For example, on 10 Mar 2025 the birth
        ' date is 11 Mar 2019, which gives "5 Years 11 Months".
        Assert.Equal("5 Years 11 Months", New AgeFieldMerger("PATIENT_DOB").GetText(r, False))
    End Sub

End Class
