Imports Xunit
Imports AllDataObjects

''' <summary>
''' The clinical record's jobs against the test database: progress notes with their measurements,
''' coded terms and examinations, allergies, habits, histories, immunisations.
''' </summary>
<Collection("Database")>
Public Class ClinicalTests
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>
    ''' Builds an unsaved note for the given patient, dated today at midnight, with the text as the
    ''' note body. Callers that need a stored note must save it themselves. Several checks depend on
    ''' this date: the deletion by Today in the measurement test, and the edit-window arithmetic in
    ''' the edit-rule test.
    ''' </summary>
    Private Shared Function NewNote(ByVal patientId As Integer, ByVal text As String) As EncounterNote
        Dim note As New EncounterNote
        note.PatientID = patientId
        note.NotesDate = Today
        note.Notes = text
        Return note
    End Function

    <Fact>
    Public Sub ProgressNoteWithExtractedVitalsIsSavedLoadedAndRendered()
        ' Each test takes a fresh id from NewPatientID, so that the rows it creates can be told
        ' apart from rows that other tests leave in the shared database.
        Dim pid As Integer = NewPatientID()
        Dim note As EncounterNote = NewNote(pid, "Review. bp 130/85, weight 80 height 160")
        ' The measurements parsed from the note text are attached to the note before the first
        ' save. Four are expected back: BP, weight, height and a derived BMI.
        ExtractMeasurements.Extract(note, note.Notes, Nothing)
        EncounterNoteDBLayer.Save(note)

        ' The lookup returns a list, and the first entry is the only note saved for this new
        ' patient.
        Dim loaded As EncounterNote = EncounterNoteDBLayer.GetByPatientID(pid, Nothing, Nothing, Nothing, True, True)(0)
        Assert.Equal(note.ID, loaded.ID)
        loaded.Subject = "Follow-up"
        ' A second save of the loaded note, changing only the subject, must keep the attached
        ' measurements. The count of four is checked only after this save.
        EncounterNoteDBLayer.Save(loaded)

        loaded = EncounterNoteDBLayer.GetByPatientID(pid, Nothing, Nothing, Nothing, True, True)(0)
        Assert.Equal(4, loaded.Measurements.Count)
        ' The plain text is built from the subject, a line break, the note body, a measurement
        ' summary and a final line break. BMI is weight over height in metres squared: 80 / (1.6 ×
        ' 1.6) = 31.25.
        Assert.Equal("Follow-up" & vbCrLf & "Review. bp 130/85, weight 80 height 160" & "BP 130/85 Weight 80 Height 160 BMI 31.25" & vbCrLf, _
                     New EncounterTextManager().getPlainText(loaded))
    End Sub

    <Fact>
    Public Sub AllergiesAreSavedUpdatedReadAndDeleted()
        Dim pid As Integer = NewPatientID()
        Dim list As New Allergies
        ' AddNew on the collection creates the allergy inside the list, so saving the list is the
        ' first save and inserts it.
        Dim a As Allergy = CType(list.AddNew(), Allergy)
        a.setPatientId(pid)
        a.AllergyName = "penicillin"
        a.Type = AllergyType.SubstanceClass
        a.Reaction = "rash"
        a.Active = True
        AllergyDBLayer.save(list)
        a.Reaction = "anaphylaxis"
        ' Saving the single allergy after the list save updates the existing row. The read-back
        ' finds one allergy with the same ID and the new reaction.
        AllergyDBLayer.save(a)

        Dim back As Allergies = AllergyDBLayer.getByPatientID(pid)
        Assert.Equal(1, back.Count)
        Assert.Equal(a.ID, back(0).ID)
        ' The name and the reaction are expected back in upper case, and the added date is
        ' expected to be today, although the test never sets it.
        Assert.Equal("PENICILLIN", back(0).AllergyName)
        Assert.Equal(AllergyType.SubstanceClass, back(0).Type)
        Assert.Equal("ANAPHYLAXIS", back(0).Reaction)
        Assert.Equal(Today, back(0).DateAdded.Value)
        ' After Delete, a lookup by ID is expected to give Nothing rather than an empty object.
        AllergyDBLayer.Delete(a)
        Assert.Null(AllergyDBLayer.getByID(a.ID))
    End Sub

    <Fact>
    Public Sub HabitsAreAddedOnceAndThenUpdated()
        Dim pid As Integer = NewPatientID()
        Dim h As New PatientHabit
        h.PatientID = pid
        h.SmokingHabit = "smoker"
        h.SmokingNoInDay = 10
        PatientHabitDBLayer.savePatientHabit(h)
        h.SmokingHabit = "ex-smoker"
        h.AlcoholStdDrinks = 2
        ' The second save of the same object must update the row, not add one. The count query at
        ' the end expects one habit row for the patient.
        PatientHabitDBLayer.savePatientHabit(h)

        Dim back As PatientHabit = PatientHabitDBLayer.getPatientHabitById(h.HabitID)
        Assert.Equal(pid, back.PatientID)
        Assert.Equal("EX-SMOKER", back.SmokingHabit)
        ' The smoking count was set only before the first save and is expected to survive the
        ' update. The habit text comes back upper-cased.
        Assert.Equal(10, back.SmokingNoInDay)
        Assert.Equal(2, back.AlcoholStdDrinks)
        Assert.Equal(1, CInt(ExecuteScalar("select count(*) from PATIENT_S_A_HABIT where PATIENT_ID = " & pid)))
    End Sub

    <Fact>
    Public Sub MedicalHistoryIsSavedCodedFromFreeTextAndDeleted()
        Dim pid As Integer = NewPatientID()
        ' The condition text carries the patient id, so the free-text-to-code update below matches
        ' only this test's entry.
        Dim condition As String = "ASTHMA " & pid
        Dim list As New MedicalHistories
        Dim mh As MedicalHistory = CType(list.AddNew(), MedicalHistory)
        mh.setPatientId(pid)
        mh.Condition = condition
        mh.HistoryDate = New Date(2001, 5, 1)
        Dim other As MedicalHistory = CType(list.AddNew(), MedicalHistory)
        other.setPatientId(pid)
        other.Condition = "NOTES " & pid
        ' The second entry is marked NonMedical. The three-argument read below returns one entry
        ' while the one-argument read returns both, which shows the extra arguments leave this
        ' entry out.
        other.HistoryType = MedicalHistoryType.NonMedical
        MedicalHistoryDBLayer.save(list)

        ' Every medical history whose condition equals this free text gets the code. The read-back
        ' expects the code on the asthma entry and its date unchanged.
        MedicalHistoryDBLayer.UpdateMedHistLinkFreeToCode(condition, "Asth01")
        Dim back As MedicalHistories = MedicalHistoryDBLayer.getMedHistByPatient(pid, Nothing, True)
        Assert.Equal(1, back.Count)
        Dim stored As MedicalHistory = back(0)
        Assert.Equal(mh.HistoryID, stored.HistoryID)
        Assert.Equal("Asth01", stored.MedCode)
        Assert.Equal(New Date(2001, 5, 1), stored.HistoryDate)
        Assert.Equal(2, MedicalHistoryDBLayer.getMedHistByPatient(pid).Count)
        MedicalHistoryDBLayer.Delete(stored)
        ' As with allergies, a deleted history is expected to read back as Nothing.
        Assert.Null(MedicalHistoryDBLayer.getMedHistByID(stored.HistoryID))
    End Sub

    <Fact>
    Public Sub FamilyHistoryIsReadInProblemDateOrder()
        Dim pid As Integer = NewPatientID()
        ' The rows go straight in through SQL in reverse date order. The read must therefore sort
        ' them itself: STROKE (1990) must come before DIABETES (2010).
        ExecuteSql("insert into FAMILY_HISTORY (PATIENT_ID, FAMILY_HISTORY_PROBLEMS, FAMILY_HISTORY_DATE_OF_PROBLEM) values (" & pid & ", 'DIABETES', '2010-01-01')")
        ExecuteSql("insert into FAMILY_HISTORY (PATIENT_ID, FAMILY_HISTORY_PROBLEMS, FAMILY_HISTORY_DATE_OF_PROBLEM) values (" & pid & ", 'STROKE', '1990-01-01')")
        Dim back As FamilyHistories = FamilyHistoryDBLayer.getMedHistByPatient(pid)
        Assert.Equal(2, back.Count)
        Assert.Equal("STROKE", back(0).Condition)
        Assert.Equal("DIABETES", back(1).Condition)
    End Sub

    <Fact>
    Public Sub NoteTermsAreFoundByKeywordAndSavedIntoTheHistory()
        Dim pid As Integer = NewPatientID()
        ' Builds a small term lookup: one keyword row, two term rows with codes R03 and R33, and
        ' two link rows that join the keyword to both terms. The patient id serves as the row ids
        ' and as a suffix on the keyword.
        ExecuteSql("insert into ICPC2KEY values (" & pid & ", 'WHEEZY" & pid & "')")
        ExecuteSql("insert into ICPC2TRM values (" & pid & ", 'Wheeze', 'Wheezing', 'R03', '001', 30, 'A')")
        ExecuteSql("insert into ICPC2TRM values (" & pid + 1 & ", 'Wheeze test', 'Wheeze test', 'R33', '002', 70, 'A')")
        ExecuteSql("insert into ICPC2LNK values (" & pid & ", " & pid & ")")
        ExecuteSql("insert into ICPC2LNK values (" & pid & ", " & pid + 1 & ")")
        ' This entry is for the second search, which matches the keyword against the description
        ' text of this table.
        ExecuteSql("insert into MED_CODE_LOOKUP values ('W" & pid & "', 'WHEEZY" & pid & " CHEST', 'D', null)")

        ' The search is given lower case but matches the upper-case keyword. With the undefined
        ' code type both linked terms come back; with DIAGNOSIS only R03 remains.
        Assert.Equal(2, EncICPCTermDBLayer.KeywordSearch("wheezy" & pid, HWSCommon.Enums.ICPCCodeType.CODETYPE_UNDEFINED).Rows.Count)
        Dim found As DataTable = EncICPCTermDBLayer.KeywordSearch("wheezy" & pid, HWSCommon.Enums.ICPCCodeType.DIAGNOSIS)
        ' The code is trimmed before comparison, allowing for a padded value coming back from the
        ' table.
        Assert.Equal("R03", Trim(CStr(found.Rows.Cast(Of DataRow).Single()("ICPCCODE"))))
        Assert.Equal("W" & pid, CStr(EncICPCTermDBLayer.DocleKeywordSearch("wheezy" & pid, HWSCommon.Enums.ICPCCodeType.DIAGNOSIS).Rows(0)("MED_LOOKUP_CODE")))

        Dim note As EncounterNote = NewNote(pid, "wheezy")
        EncounterNoteDBLayer.Save(note)
        Dim term As New EncICPCTerm
        term.EncounterID = note.ID
        term.PatientID = pid
        term.ICPCCODE = "R03"
        term.Name = "Wheezing"
        term.CodeType = HWSCommon.Enums.ICPCCodeType.DIAGNOSIS
        ' With AddToHistory set, saving the term also creates a medical history entry and leaves
        ' its ID in HistInsertedID. That entry's condition is the term name in upper case.
        term.AddToHistory = True
        EncICPCTermDBLayer.Save(term)
        ' The note must already be saved so that its ID exists to link the term to.
        Dim terms As EncICPCTerms = EncICPCTermDBLayer.GetByEncID(note.ID, Nothing)
        Assert.Equal(term.ID, terms(0).ID)
        Assert.Equal(HWSCommon.Enums.ICPCCodeType.DIAGNOSIS, terms(0).CodeType)
        Assert.Equal("WHEEZING", MedicalHistoryDBLayer.getMedHistByID(term.HistInsertedID).Condition)
    End Sub

    <Fact>
    Public Sub VaccineCatalogueAndThePlansForThePatientsAge()
        Dim id As Integer = NewPatientID()
        ' The category, vaccine and plan rows reuse the patient id as their ids and as a name
        ' suffix, so the lookups below can single them out.
        ExecuteSql("insert into HVAC_CATEGORY values (" & id & ", 'Childhood')")
        Dim vid As Integer = VaccineMasterDBLayer.GetNextVaccineID()
        ExecuteSql("insert into HVACCINE_MASTER values (" & vid & ", " & id & ", 'Vaccine " & id & "', 'V', '0', '0')")
        ' This row differs from the first only in its fifth value ('1' rather than '0'), and it
        ' must be left out of the vaccine list read below.
        ExecuteSql("insert into HVACCINE_MASTER values (" & VaccineMasterDBLayer.GetNextVaccineID() & ", " & id & ", 'Old " & id & "', 'V', '1', '0')")
        ExecuteSql("insert into VACCINATION_PLAN values (" & id & ", 'Plan A " & id & "', '1', 0, 1000, null, '0')")
        ExecuteSql("insert into VACCINATION_PLAN values (" & id + 1 & ", 'Plan F " & id & "', '1', 0, 1000, 'F', '0')")
        ExecuteSql("insert into VACCINATION_PLAN values (" & id + 2 & ", 'Plan ATSI " & id & "', '1', 0, 1000, null, '1')")
        ExecuteSql("insert into VACCINATION_PLAN values (" & id + 3 & ", 'Plan old " & id & "', '1', 1000, 2000, null, '0')")
        ExecuteSql("insert into VACCINATION_PLAN values (" & id + 4 & ", 'Plan 4m " & id & "', '1', 4, 5, null, '0')")

        Dim names As New List(Of String)
        Dim read As Vaccine = Nothing
        ' Reads the full list once, keeping every name for the contains checks and the object for
        ' this test's vaccine for the dirty-flag check.
        For Each v As Vaccine In VaccineDBLayer.GetVaccineList()
            names.Add(v.Name)
            If v.Name = "Vaccine " & id Then read = v
        Next
        ' A name corrected only in letter case is taken and marks the vaccine changed.
        Assert.False(read.IsDirty)
        read.Name = "VACCINE " & id
        Assert.Equal("VACCINE " & id, read.Name)
        Assert.True(read.IsDirty)
        Assert.Contains("Vaccine " & id, names)
        Assert.DoesNotContain("Old " & id, names)
        ' The master list joins in the category name: the row for this vaccine carries 'Childhood'
        ' from the category inserted above.
        Assert.Equal("Childhood", CStr(VaccineMasterDBLayer.GetVaccineList().Select("HVACM_ID = " & vid)(0)("HVACC_CAT_NAME")))
        Dim list As DataTable = VaccineMasterDBLayer.GetVaccineList()
        Dim added As DataRow = list.NewRow()
        added("HVACM_ID") = VaccineMasterDBLayer.GetNextVaccineID()
        added("HVACC_ID") = id
        added("HVACM_VAC_NAME") = "New " & id
        list.Rows.Add(added)
        ' The table is saved with two edits: a new row, and a flag change on the existing vaccine.
        ' The active list read afterwards must then show only the new row for this category. The
        ' existing vaccine is dropped by the flag, and the older one by its value set above.
        list.Select("HVACM_ID = " & vid)(0)("HVACM_ISNOTACIR") = "1"
        VaccineMasterDBLayer.SaveVaccineList(list)
        Dim acir As DataTable = VaccineMasterDBLayer.GetActiveAcirVaccineList()
        Assert.Equal("New " & id, CStr(acir.Select("HVACM_ID = " & CInt(added("HVACM_ID")))(0)("HVACM_VAC_NAME")))
        ' Nothing else from this category may appear, which confirms the flagged vaccine and the
        ' older one are both excluded.
        Assert.Empty(acir.Select("HVACC_ID = " & id & " and HVACM_ID <> " & CInt(added("HVACM_ID"))))

        Dim pat As New PatientDetails
        pat.ID = id
        ' For a 30-year-old male only Plan A qualifies. The plans with 'F', with '1' in the last
        ' value, and with 1000 and 2000 are all excluded, as is the 4m plan.
        pat.DOB = Today.AddYears(-30)
        pat.sex = "M"
        Dim plans As New List(Of String)
        For Each p As VaccinationPlan In VaccinationPlanDBLayer.getPlansbyAge(pat)
            ' Plans from other tests share the table, so only names ending in this id are kept.
            If p.Name.EndsWith(" " & id) Then plans.Add(p.Name)
        Next
        Assert.Equal(New String() {"Plan A " & id}, plans.ToArray())
        ' A baby's age is its completed months.
        pat.DOB = Today.AddMonths(-4)
        plans.Clear()
        For Each p As VaccinationPlan In VaccinationPlanDBLayer.getPlansbyAge(pat)
            If p.Name.EndsWith(" " & id) Then plans.Add(p.Name)
        Next
        Assert.Equal(New String() {"Plan A " & id, "Plan 4m " & id}, plans.ToArray())
    End Sub

    <Fact>
    Public Sub ImmunisationsOfAPatientAndTheDueListAndTheNoteText()
        Dim pid As Integer = NewPatientID()
        ' Three plan rows go in: MMR due and completed in 2020, DTPA due earlier in 2020 and not
        ' completed, and FLU due far in the future.
        ExecuteSql("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, PVCP_VM_NAME, PVCP_DATE_DUE, PVCP_DATE_COMPLETED) values (" & pid & ", 'MMR', '2020-02-01', '2020-02-01')")
        ExecuteSql("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, PVCP_VM_NAME, PVCP_DATE_DUE) values (" & pid & ", 'DTPA', '2020-01-01')")
        ExecuteSql("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, PVCP_VM_NAME, PVCP_DATE_DUE) values (" & pid & ", 'FLU', '2999-01-01')")

        Dim all As DataTable = PatientVaccineDBLayer.getPatientVaccinesbyPatientIDDT(pid)
        ' The patient's list is expected ordered by due date (DTPA, MMR, FLU), whatever order the
        ' rows were inserted in.
        Assert.Equal(New String() {"DTPA", "MMR", "FLU"}, all.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("PVCP_VM_NAME"))).ToArray())
        ' Only DTPA is due: MMR is completed and FLU's due date has not been reached. The due list
        ' covers all patients, so it is filtered to this one.
        Dim due As DataRow() = PatientVaccineDBLayer.getPatientVaccinesbyDueDateDT().Select("PATIENT_ID = " & pid)
        Assert.Equal("DTPA", CStr(due.Single()("PVCP_VM_NAME")))
        Assert.Equal("DTPA", CStr(PatientVaccineDBLayer.getPatientVaccinesbyIDDT(CInt(due(0)("PVCP_ID"))).Rows(0)("PVCP_VM_NAME")))

        Dim note As EncounterNote = NewNote(pid, "")
        Dim immu As New EncImmu
        immu.Type = VaccinationEventType.VaccineCompleted
        immu.Name = "DTPA"
        note.Immus.Add(immu)
        ' The system text for a completed immunisation is an RTF fragment with an italic
        ' "Vaccine:" heading followed by "Completed:" and the name.
        Assert.Equal(" \pard \i Vaccine: \i0  \par Completed:DTPA \par ", New EncounterTextManager().getSystemText(note))
    End Sub

    <Fact>
    Public Sub AbdominalExaminationIsSavedReadByNoteAndUpdated()
        Dim pid As Integer = NewPatientID()
        Dim exam As New ExamGIT
        ' The patient id also serves as the encounter id, so GetByEncID can find this exam without
        ' a saved note.
        exam.EncounterID = pid
        exam.PatientID = pid
        exam.Tenderness = HWSCommon.Enums.YesNo.Yes
        exam.TendernessNotes = "RIGHT ILIAC FOSSA"
        exam.RectalExam = HWSCommon.Enums.NormalAbnormal.Abnormal
        exam.Annotation = System.Text.Encoding.ASCII.GetBytes("drawing")
        exam.DBImg = "GIT_M1.JPEG"
        ExamGITDbLayer.Save(exam)

        Dim back As New ExamGIT
        ' GetByEncID fills the object passed in rather than returning a new one.
        ExamGITDbLayer.GetByEncID(pid, back)
        Assert.Equal(exam.ID, back.ID)
        Assert.Equal(HWSCommon.Enums.YesNo.Yes, back.Tenderness)
        Assert.Equal(HWSCommon.Enums.NormalAbnormal.Abnormal, back.RectalExam)
        Assert.Equal("drawing", System.Text.Encoding.ASCII.GetString(back.Annotation))
        ' Equal XML from the original and the loaded exam shows that every field written to XML
        ' survived the round trip.
        Assert.Equal(exam.GetXML(), back.GetXML())
        back.Tenderness = HWSCommon.Enums.YesNo.No
        ' Saving the loaded exam, which already has an ID, updates it. GetByID then sees the new
        ' tenderness.
        ExamGITDbLayer.Save(back)
        Assert.Equal(HWSCommon.Enums.YesNo.No, ExamGITDbLayer.GetByID(exam.ID).Tenderness)
    End Sub

    <Fact>
    Public Sub UrineStripReadingIsWrittenUnderItsOwnTestInTheExamXml()
        Dim gus As New ExamGUS : gus.Bilirubin = 2
        ' A strip value of 2 is written as "2+" under its own bilirubin element.
        Assert.Contains("<bilirubin>2+</bilirubin>", gus.GetXML())
    End Sub

    <Fact>
    Public Sub EachBodySystemExaminationKeepsItsFindings()
        Dim pid As Integer = NewPatientID()
        Dim gus As New ExamGUS : gus.EncounterID = pid : gus.KidneyExamNotes = "loin pain" : ExamGUSDbLayer.Save(gus)
        ' Each save-and-read pair expects free-text notes in upper case. The eye reading has no
        ' letters, and the skin notes come back in their original case.
        Assert.Equal("LOIN PAIN", ExamGUSDbLayer.GetByID(gus.ID).KidneyExamNotes)
        Dim hps As New ExamHPS : hps.EncounterID = pid : hps.LymphNotes = "axillary" : ExamHPSDbLayer.Save(hps)
        Assert.Equal("AXILLARY", ExamHPSDbLayer.GetByID(hps.ID).LymphNotes)
        Dim lcm As New ExamLocomotor : lcm.EncounterID = pid : lcm.CervicalNotes = "stiff" : ExamLocomoterDbLayer.Save(lcm)
        Assert.Equal("STIFF", ExamLocomoterDbLayer.GetByID(lcm.ID).CervicalNotes)
        Dim ende As New ExamEndocrine : ende.EncounterID = pid : ende.ThyroidNotes = "goitre" : ExamEndocrineDbLayer.Save(ende)
        Assert.Equal("GOITRE", ExamEndocrineDbLayer.GetByID(ende.ID).ThyroidNotes)
        Dim ent As New ExamEnt : ent.EncounterID = pid : ent.HearingLNotes = "wax" : ExamEntDbLayer.Save(ent)
        Assert.Equal("WAX", ExamEntDbLayer.GetByID(ent.ID).HearingLNotes)
        Dim eye As New ExamEye : eye.EncounterID = pid : eye.WithGlassR = "6/6" : ExamEyeDbLayer.Save(eye)
        ' The eye and skin exams are read by encounter, with Nothing as the second argument, and
        ' not by ID.
        Assert.Equal("6/6", ExamEyeDbLayer.GetByEncID(pid, Nothing).WithGlassR)
        Dim skin As New ExamDS : skin.EncounterID = pid : skin.Notes = "mole on back" : ExamDSDbLayer.Save(skin)
        Assert.Equal("mole on back", ExamDSDbLayer.GetByEncID(pid, Nothing).Notes)
    End Sub

    <Fact>
    Public Sub StoredSkinLesionStaysWhenAnEditOfItIsCancelled()
        Dim pid As Integer = NewPatientID()
        Dim skin As New ExamDS : skin.EncounterID = pid
        Dim mole As ExamDSLegion = CType(skin.ExamDSLegions.AddNew(), ExamDSLegion)
        ' EndEdit commits the new lesion into the list before the exam is saved.
        mole.LegionType = "Mole" : mole.Length = 5 : mole.Width = 3 : mole.EndEdit()
        ExamDSDbLayer.Save(skin)
        Dim back As ExamDS = ExamDSDbLayer.GetByEncID(pid, Nothing)
        back.ExamDSLegions(0).BeginEdit()
        back.ExamDSLegions(0).Length = 7
        ' CancelEdit must restore the stored length of 5. The re-saved exam then reads back as
        ' "MOLE:5 mm X 3 mm", with the lesion type upper-cased.
        back.ExamDSLegions(0).CancelEdit()
        ExamDSDbLayer.Save(back)
        Assert.Equal("Lesion MOLE:5 mm X 3 mm", ExamDSDbLayer.GetByEncID(pid, Nothing).ExamDSLegions(0).GetText())
    End Sub

    <Fact>
    Public Sub ExamWhoseImageNameIsClearedForADrawingHasNoImageFile()
        ' The exams are held as Object, so the property and method calls below are late-bound.
        ' This lets one loop cover eleven exam types that need not share a base type.
        For Each exam As Object In New Object() {New ExamCns, New ExamHPS, New ExamDS, New ExamCVS, New ExamEndocrine, New ExamEnt,
                                                 New ExamEye, New ExamGIT, New ExamGUS, New ExamLocomotor, New ExamRS}
            ' Setting an image name and then clearing it, while a drawing is present, must leave
            ' GetImg("M") returning Nothing. The type name is the assertion message, to show which
            ' exam failed.
            exam.DBImg = "M1.jpeg" : exam.DBImg = ""
            exam.Annotation = System.Text.Encoding.ASCII.GetBytes("drawing")
            Assert.True(exam.GetImg("M") Is Nothing, exam.GetType().Name)
        Next
    End Sub

    <Fact>
    Public Sub StoredHaematologyDrawingStaysWhenAnEditOfItIsCancelled()
        Dim pid As Integer = NewPatientID()
        Dim hps As New ExamHPS : hps.EncounterID = pid : hps.Annotation = System.Text.Encoding.ASCII.GetBytes("drawing")
        ExamHPSDbLayer.Save(hps)
        Dim back As ExamHPS = ExamHPSDbLayer.GetByID(hps.ID)
        back.BeginEdit()
        back.Annotation = System.Text.Encoding.ASCII.GetBytes("scribble")
        ' Cancelling the edit must bring back the stored drawing bytes in place of the new ones.
        back.CancelEdit()
        Assert.Equal("drawing", System.Text.Encoding.ASCII.GetString(back.Annotation))
    End Sub

    <Fact>
    Public Sub MeasurementsOfANoteAreReplacedReadAndDeleted()
        Dim pid As Integer = NewPatientID()
        Dim note As EncounterNote = NewNote(pid, "bp 150/95 weight 90")
        ' Two measurements are parsed from the text: the BP and the weight.
        ExtractMeasurements.Extract(note, note.Notes, Nothing)
        EncounterNoteDBLayer.Save(note)

        Dim loaded As EncounterNote = EncounterNoteDBLayer.GetByPatientID(pid, Nothing, Nothing, Nothing, True, True)(0)
        Assert.Equal(2, loaded.Measurements.Count)
        Dim m As New Measurement
        m.PatientID = pid
        m.EncounterID = loaded.ID
        m.BPSysSitting = 120
        m.BPDiaSitting = 80
        m.Weight = 88
        ' Saving a measurement set against the note replaces its BP and weight readings. The
        ' read-back shows the new values and still two per-note rows, not four.
        MeasurementDBLayer.Save(m, loaded)

        Dim back As New Measurement
        MeasurementDBLayer.GetByEncID(loaded.ID, back)
        Assert.Equal(120, back.BPSysSitting)
        Assert.Equal(80, back.BPDiaSitting)
        Assert.Equal(88D, back.Weight)
        Assert.Equal(2, PatientMeasureDBLayer.GetByEncID(loaded.ID).Count)
        ' Deletes by code, patient and date. The date is Today because NewNote dates the note
        ' today. Only the BP row should remain.
        PatientMeasureDBLayer.Delete("WEIGHT", pid, Today)
        Assert.Equal("BP", PatientMeasureDBLayer.GetByEncID(loaded.ID)(0).GPCode)
        Assert.Equal(1, PatientMeasureDBLayer.GetByEncID(loaded.ID).Count)
    End Sub

    <Fact>
    Public Sub AnAERValueIsKeptInTheMeasurementXml()
        Dim m As New Measurement
        m.AER = 25
        Assert.False(m.IsEmpty)
        ' Only fields that have a value are written, one element per line. Upper waist comes
        ' before AER although it was set later, so the output order is fixed by the code, not by
        ' the order the fields were set.
        Assert.Equal("<aer>25</aer>" & vbCrLf, m.GetXML())
        m.UpperWaist = 90
        Assert.Equal("<upperwaist>90</upperwaist>" & vbCrLf & "<aer>25</aer>" & vbCrLf, m.GetXML())
    End Sub

    <Fact>
    Public Sub GrowthChartTableAndLastHeightAndWeight()
        Dim pid As Integer = NewPatientID()
        Dim dob As New Date(2020, 1, 15)
        ' Each reading is a date, a weight and an optional height. Two weights share 2021-01-15,
        ' and only the first of those has a height.
        For Each reading As String() In New String()() {New String() {"2020-07-15", "7.5", "66"}, New String() {"2021-01-15", "9.5", "75"}, New String() {"2021-01-15", "9.8", ""}}
            Dim pm As New PatientMeasure
            pm.PatientID = pid
            pm.MeaDate = Date.Parse(reading(0))
            pm.GPCode = "WEIGHT"
            pm.ValStr1 = reading(1)
            PatientMeasureDBLayer.Save(pm)
            If reading(2) <> "" Then
                pm = New PatientMeasure
                pm.PatientID = pid
                pm.MeaDate = Date.Parse(reading(0))
                pm.GPCode = "HEIGHT"
                pm.ValStr1 = reading(2)
                PatientMeasureDBLayer.Save(pm)
            End If
        Next

        Dim pat As New Patient
        pat.ID = pid
        pat.DOB = dob
        ' With a date of birth of 2020-01-15, readings on 2020-07-15 and 2021-01-15 fall at months
        ' 6 and 12. The two weights on the same date give one chart row, holding the later-saved
        ' 9.8.
        Dim chart As DataTable = PatientMeasurementTable.GetGrowthChart(pat, "WEIGHT")
        Assert.Equal(2, chart.Rows.Count)
        Assert.Equal(6D, CDec(chart.Rows(0)("month")))
        Assert.Equal(12D, CDec(chart.Rows(1)("month")))
        Assert.Equal(9.8D, CDec(chart.Rows(1)("val")))

        Dim table As DataTable = PatientMeasurementTable.GetMeasurementTable(pid, New HWSCommon.MeasurementEnum() {HWSCommon.MeasurementEnum.Height, HWSCommon.MeasurementEnum.Weight})
        ' The table has one row per date with a column per requested measurement. Dates are
        ' formatted year/month/day.
        Assert.Equal("75", CStr(table.Select("Date = '2021/01/15'")(0)("HEIGHT")))

        Dim det As New PatientDetails
        det.ID = pid
        ' Fills the last height and weight into the details object. The height is the 75 from the
        ' latest date. That date has weights of 9.5 and 9.8, and the check expects 10.
        PatientMeasureDBLayer.GetDevicesInfo(det)
        Assert.Equal(75, det.LastHt)
        Assert.Equal(10, det.LastWt)
    End Sub

    <Fact>
    Public Sub AntenatalRecordWithVisitsResultsScansAndBabies()
        Dim pid As Integer = NewPatientID()
        ' The patient row carries the pregnancy code read later from the obstetric patient list.
        ExecuteSql("insert into PATIENT (PATIENT_ID, PATIENT_FNAME, PATIENT_LNAME, PATIENT_PREG_CODE) values (" & pid & ", 'Ann', 'Obs" & pid & "', 'G1P0')")
        Dim obs As New Obstetric
        obs.PatientID = pid
        obs.PregnancyNo = 1
        obs.EDC = New Date(2030, 3, 1)
        Dim visit As New ObstetricRecord
        visit.RecordDate = New Date(2029, 9, 1)
        visit.BPSys = 110
        ' The visit is added through AddRecord and the baby through AddNew on the Babies list. One
        ' save stores the pregnancy with both.
        obs.AddRecord(visit)
        Dim baby As ObsBaby = CType(obs.Babies.AddNew(), ObsBaby)
        baby.Name.firstName = "Zoe"
        ObstetricDBLayer.Save(obs)

        Dim loaded As Obstetric = ObstetricDBLayer.getByPatientID(pid)(0)
        Assert.Equal(obs.ID, loaded.ID)
        Assert.Equal(New Date(2030, 3, 1), loaded.EDC)
        Assert.Equal(110, loaded.Records(0).BPSys)
        ' The baby's first name comes back upper-cased.
        Assert.Equal("ZOE", loaded.Babies(0).Name.firstName)
        Dim result As ObsPath = CType(loaded.Paths.AddNew(), ObsPath)
        result.Hb = "120"
        Dim scan As ObsUS = CType(loaded.USS.AddNew(), ObsUS)
        scan.Weeks = "12"
        ' Results and scans added to a loaded pregnancy are stored by saving the pregnancy. Each
        ' is then read back separately by the pregnancy ID.
        ObstetricDBLayer.Save(loaded)
        Dim paths As New ObsPaths(Nothing)
        ObstetricDBLayer.getObstetricPath(paths, obs.ID)
        Assert.Equal("120", paths(0).Hb)
        Dim scans As New ObsUSS(Nothing)
        ObstetricDBLayer.getObstetricUS(scans, obs.ID)
        Assert.Equal("12", scans(0).Weeks)

        ' The list covers every obstetric patient, so it is narrowed to the surname with this id.
        ' Single fails if the patient appears twice.
        Dim onList As ObstetricPatient = ObstetricPatientDBLayer.getObstetricPatients().Cast(Of ObstetricPatient)().Single(Function(p) p.PatientLastName = "Obs" & pid)
        Assert.Equal("G1P0", onList.PatientPregCode)
        Assert.Equal(New Date(2030, 3, 1), onList.ObsEDC)
    End Sub

    <Fact>
    Public Sub ResultsAndScansOfANewPregnancyAreSavedUnderItsNewID()
        Dim obs As New Obstetric
        obs.PatientID = NewPatientID()
        CType(obs.Paths.AddNew(), ObsPath).Hb = "118"
        CType(obs.USS.AddNew(), ObsUS).Weeks = "9"
        ' The pregnancy has no ID until this save. The result and scan must be stored under the ID
        ' assigned here, which the reads below use.
        ObstetricDBLayer.Save(obs)
        Dim paths As New ObsPaths(Nothing)
        ObstetricDBLayer.getObstetricPath(paths, obs.ID)
        Assert.Equal("118", paths(0).Hb)
        Dim scans As New ObsUSS(Nothing)
        ObstetricDBLayer.getObstetricUS(scans, obs.ID)
        Assert.Equal("9", scans(0).Weeks)
    End Sub

    <Fact>
    Public Sub VisitAddedToAStoredPregnancyWithoutVisitsIsSaved()
        Dim pid As Integer = NewPatientID()
        Dim obs As New Obstetric
        obs.PatientID = pid
        ObstetricDBLayer.Save(obs)

        Dim loaded As Obstetric = ObstetricDBLayer.getByPatientID(pid)(0)
        Dim visit As ObstetricRecord = CType(loaded.Records.AddNew(), ObstetricRecord)
        ' The visit is linked to the loaded pregnancy's ID before the save. The pregnancy was
        ' stored with no visits at all.
        visit.ObsID = loaded.ID
        visit.BPSys = 125
        ObstetricDBLayer.Save(loaded)
        Assert.Equal(125, ObstetricDBLayer.getByPatientID(pid)(0).Records(0).BPSys)
    End Sub

    <Fact>
    Public Sub InstrumentsAreTracedByPatientAndLoadAndSoftDeleted()
        Dim pid As Integer = NewPatientID()
        Dim load As String = "LOAD" & pid
        Dim inst As New Instrument
        inst.PatientID = pid
        inst.InstrumentName = "Forceps"
        inst.LoadNumber = load
        inst.UsedDate = Today
        InstrumentDBLayer.Save(inst)
        inst.Notes = "Resterilised"
        ' The second save updates the same instrument. The by-patient read then shows one row with
        ' the new notes.
        InstrumentDBLayer.Save(inst)

        Dim byPatient As GPC.Application.Common.HList(Of Instrument) = InstrumentDBLayer.GetInstrumentsByPatientID(pid, New GPC.Application.Common.HList(Of Instrument))
        Assert.Equal(inst.InstrumentID, byPatient.Single().InstrumentID)
        Assert.Equal("Resterilised", byPatient.Single().Notes)
        Assert.Equal(Today, byPatient.Single().CreateDate)
        ' Delete hides the instrument from the by-patient lookup, but the lookup by load number
        ' still returns it.
        InstrumentDBLayer.Delete(inst.InstrumentID)
        Assert.Empty(InstrumentDBLayer.GetInstrumentsByPatientID(pid, New GPC.Application.Common.HList(Of Instrument)))
        Assert.Equal(pid, InstrumentDBLayer.GetInstrumentsByLoadNumber(load).Single().PatientID)
    End Sub

    <Fact>
    Public Sub BookletsAreFiledInTheStoreAndTheTree()
        Dim id As Integer = NewPatientID()
        ' The store path and the current login are shared static state. They are saved here and
        ' put back in Finally, so later tests see them unchanged even if an assertion fails.
        Dim oldStore As String = HWSCommon.DocumentStoreManager.StorePath
        Dim oldLogin As Login = modDeclare.mv_login
        Try
            HWSCommon.DocumentStoreManager.StorePath = IO.Path.Combine(IO.Path.GetTempPath(), "bookletstore" & id)
            modDeclare.mv_login = New Login(id)
            modDeclare.mv_login.Name = "author" & id
            Dim source As String = IO.Path.Combine(IO.Path.GetTempPath(), "asthma" & id & ".pdf")
            IO.File.WriteAllText(source, "asthma plan")
            Dim bar As New System.Windows.Forms.ProgressBar

            Dim folder As New DOBranchUser
            folder.DisplayName = "Respiratory " & id
            folder.ParentID = -1
            Dim leaf As New DoLeafUser
            leaf.DisplayName = "Asthma plan"
            leaf.Filename = source
            folder.Children.Add(leaf)
            ' Inserting the folder also inserts its child leaf. Both get IDs, and the leaf's
            ' lineage becomes "/folder/leaf/".
            Assert.True(DAOPatEdn.InsertBranch(folder, bar, 1))
            Assert.Equal("/" & folder.ID & "/" & leaf.ID & "/", leaf.Lineage)
            ' After the insert, the leaf's file name resolves through the document store to a copy
            ' holding the source text.
            Assert.Equal("asthma plan", IO.File.ReadAllText(HWSCommon.DocumentStoreManager.getDocument(leaf.Filename)))

            Dim other As New DOBranchUser
            other.DisplayName = "Chronic " & id
            other.ParentID = -1
            Assert.True(DAOPatEdn.Insert(other, bar, 1))
            folder.ParentID = other.ID
            ' Moving the folder under another branch is expected to update one row. The leaf's
            ' lineage must then start with the new parent: "/other/folder/leaf/".
            Assert.Equal(1, DAOPatEdn.Update(folder))
            Assert.Equal("/" & other.ID & "/" & folder.ID & "/" & leaf.ID & "/", leaf.Lineage)
            Dim stored As DOBaseUser = DAOPatEdn.GetTree().Cast(Of DOBaseUser)().Single(Function(b) b.ID = leaf.ID)
            Assert.Equal(leaf.Lineage, stored.Lineage)
            ' The owner name is compared without regard to case, against the login name set above.
            Assert.Equal(("author" & id).ToUpper(), stored.OwnerName.ToUpper())
            ' Another user's tree holds the author's folders, though not the author's own booklet.
            Dim author As Login = modDeclare.mv_login
            modDeclare.mv_login = New Login(id + 1)
            ' Seen from a different login, the tree contains both folders, in this order, but not
            ' the author's leaf.
            Assert.Equal({other.ID, folder.ID}, DAOPatEdn.GetTree().Cast(Of DOBaseUser)().Select(Function(b) b.ID).Where(Function(b) b = other.ID OrElse b = folder.ID OrElse b = leaf.ID))
            modDeclare.mv_login = author

            Assert.True(DAOPatEdn.Delete(other, bar, 1))
            ' Deleting the top branch is expected to take its descendants with it, so the leaf's
            ' subtree is empty.
            Assert.Equal(0, DAOPatEdn.GetTreeByID(leaf.ID).Count)
        Finally
            HWSCommon.DocumentStoreManager.StorePath = oldStore
            modDeclare.mv_login = oldLogin
        End Try
    End Sub

    Private Function CanUpdate(ByVal note As EncounterNote, ByVal hours As Integer) As Boolean
        ' Sets the edit window in hours for one check, then clears it to null in Finally, so other
        ' tests see no window set.
        ExecuteSql("update SYSTEM_PREFERENCES set SYSTEM_PREF_ENCOUNTER_EDIT_HR = " & hours)
        Dim h As HWSCommon.IDBHandler = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            ' The database handler is taken from the pool and always returned in Finally, even
            ' when the rule check throws.
            Return New EncounterRules().canUpadte(note, h)
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(h)
            ExecuteSql("update SYSTEM_PREFERENCES set SYSTEM_PREF_ENCOUNTER_EDIT_HR = null")
        End Try
    End Function

    <Fact>
    Public Sub NoteMayBeEditedOnlyWithinTheEditWindow()
        Dim old As EncounterNote = NewNote(NewPatientID(), "old")
        ' The note is dated midnight yesterday, so by now between 24 and 48 hours have passed. A
        ' 2-hour window rejects the edit and a 50-hour window allows it.
        old.NotesDate = Today.AddDays(-1)
        EncounterNoteDBLayer.Save(old)

        Assert.False(CanUpdate(old, 2))
        Assert.True(CanUpdate(old, 50))
    End Sub

    <Fact>
    Public Sub SymptomsOfAGroupGoIntoTheNoteXmlAndItsText()
        ' The type table is indexed by the enum value. The depression entry is expected in the
        ' mental health group.
        Dim entry As EncSymptomType = CType(EncSymptomType.getList()(EnmEncSymptomType.MH_Depression), EncSymptomType)
        Assert.Equal(SymptomGroup.MentalHealth, entry.EncSymptomGroup)
        Dim symptoms As New EncSymptoms
        Dim mood As New EncSymptom
        mood.EnmEncSymptomType = EnmEncSymptomType.MH_Depression
        mood.Name = EncSymptomType.GetName(EnmEncSymptomType.MH_Depression)
        mood.SymptomGroup = entry.EncSymptomGroup
        mood.Severity = HWSCommon.Enums.Severity.Moderate
        mood.Diagnosis = HWSCommon.Enums.EncDiagType.Yes
        mood.Duration = "3"
        mood.DurationType = HWSCommon.Enums.DurationType.Week
        symptoms.Add(mood)
        ' GetByEnm must return the same instance that was added, not a copy.
        Assert.Same(mood, symptoms.GetByEnm(EnmEncSymptomType.MH_Depression))
        ' The text reads: severity, name, "for", duration, and unit in plural, ending with a full
        ' stop.
        Assert.Equal("Moderate Depression for 3 Weeks.", mood.GetText())

        Dim note As New EncounterNote
        ' The group's XML is wrapped in an encnote root so that the note's system text transform
        ' can render it.
        note.XML = "<encnote>" & symptoms.GetXMLByGroup(SymptomGroup.MentalHealth, "mentalhealth") & "</encnote>"
        Assert.Contains("Depression: diagnosis: Yes, severity: Moderate", New EncounterTextManager().getPlainXSLSystemText(note))
        ' Clearing the group removes the only symptom, so the collection is left empty.
        symptoms.ClearByGroup(SymptomGroup.MentalHealth)
        Assert.Equal(0, symptoms.Count)
    End Sub

    <Fact>
    Public Sub SymptomLocationGoesIntoTheNoteXml()
        Dim pain As New EncSymptom
        pain.Name = "Pain"
        pain.Location = "Left knee"
        ' The location is written as an attribute of the symptom element.
        Assert.Contains("location=""Left knee""", pain.GetXML())
    End Sub

    <Fact>
    Public Sub JointRangeOfMovementRoundTripsThroughXml()
        Dim knee As New JointSymptom
        knee.JointSymptomType = HWSCommon.Enums.JointSymptomType.ROM
        knee.Side = HWSCommon.Enums.Side.Left
        knee.JointName = "Knee"
        knee.ActivePassive = "Active"
        knee.Flexion = "120"
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(knee.GetXML())
        ' Reading back from the XML element must reproduce the text, with the side upper-cased and
        ' degrees marked on the range of movement.
        Dim back As JointSymptom = JointSymptom.LoadFromXML(doc.DocumentElement)
        Assert.Equal("LEFT Knee Active ROM (deg): Flexion - 120", back.GetText())
        ' The same XML is also read through an XPath iterator. Selecting "joint_symptom" from the
        ' document matches the root element, and MoveNext must run before the iterator points at
        ' it.
        Dim it As System.Xml.XPath.XPathNodeIterator = doc.CreateNavigator().Select("joint_symptom")
        it.MoveNext()
        Assert.Equal(back.GetText(), JointSymptom.LoadFromXML(it).GetText())
    End Sub

    <Fact>
    Public Sub JointExaminationKeepsTendernessAndDeformityThroughXml()
        Dim knee As New JointSymptom
        knee.JointSymptomType = HWSCommon.Enums.JointSymptomType.Examination
        knee.JointName = "Knee"
        knee.JointTenderness = "Medial"
        knee.JointDeformity = "Valgus"
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(knee.GetXML())
        ' For an examination entry the text lists tenderness and deformity after the joint name.
        Assert.Equal("Knee: Tenderness - Medial, Deformity - Valgus", JointSymptom.LoadFromXML(doc.DocumentElement).GetText())
        Dim it As System.Xml.XPath.XPathNodeIterator = doc.CreateNavigator().Select("joint_symptom")
        it.MoveNext()
        Assert.Equal("Knee: Tenderness - Medial, Deformity - Valgus", JointSymptom.LoadFromXML(it).GetText())
    End Sub

    <Fact>
    Public Sub BreastLumpKeepsSideLocationAndSizeThroughXml()
        Dim lump As New BreastLump
        lump.Side = HWSCommon.Enums.Side.Left : lump.Location = "upper outer" : lump.Length = 15 : lump.Width = 10
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(lump.GetXML())
        ' Unlike the joint text, the breast lump text keeps the side in its original case,
        ' followed by location and size in mm.
        Assert.Equal("Left Breast Lump upper outer:15 mm X 10 mm", BreastLump.LoadFromXML(doc.DocumentElement).GetText())
    End Sub

    ''' <summary>
    ''' Saves one measurement dated today under the given code. The second value is for two-part
    ''' readings such as BP.
    ''' </summary>
    Private Sub AddReading(ByVal pid As Integer, ByVal code As String, ByVal v1 As String, Optional ByVal v2 As String = "")
        Dim pm As New PatientMeasure
        pm.PatientID = pid
        pm.MeaDate = Today
        pm.GPCode = code
        pm.ValStr1 = v1
        pm.ValStr2 = v2
        PatientMeasureDBLayer.Save(pm)
    End Sub

    Private Function RegisterPatient(ByVal icpc As String) As Integer
        Dim pid As Integer = NewPatientID()
        ExecuteSql("insert into PATIENT (PATIENT_ID, PATIENT_FNAME, PATIENT_LNAME) values (" & pid & ", 'Reg', 'Patient" & pid & "')")
        ' Gives the patient a coded history entry whose problem text is "CODED " followed by the
        ' code. The register queries below report this text back. The ID comes from the database
        ' generator.
        ExecuteSql("insert into MEDICAL_HISTORY (MEDICAL_HISTORY_ID, PATIENT_ID, MEDICAL_HISTORY_PROBLEMS, ICPCCODE, MEDICAL_HISTORY_DATE_OF_PROBLEM) values (gen_id(GEN_MEDICAL_HISTORY_ID, 1), " & pid & ", 'CODED " & icpc & "', '" & icpc & "', '2020-01-01')")
        Return pid
    End Function

    <Fact>
    Public Sub HeartDiseaseRegisterCountsTargetsAndMedicines()
        ' The register counts include patients from other tests, so the stats are read before and
        ' after. Each column must rise by exactly one.
        Dim before As DataRow = PatientMeasureDBLayer.GetCHDDS().Tables("CHD_STAT").Rows(0)
        Dim pid As Integer = RegisterPatient("K75")
        AddReading(pid, "BP", "130", "80")
        ExecuteSql("insert into MIMS_CURRENT_MEDICATION (MIMS_PATIENT_ID, MIMS_CUR_MED_PRODUCT_NAME, MPI_ITEM_GENERIC_NAME, MIMS_CUR_MED_REF) values (" & pid & ", 'Cartia', 'Aspirin', 'ASP" & pid & "')")

        Dim ds As DataSet = PatientMeasureDBLayer.GetCHDDS()
        Dim row As DataRow = ds.Tables("CHD_DATA").Select("PATIENT_ID = " & pid)(0)
        Assert.Equal("CODED K75", row("LAST_CHD"))
        ' The register reports the product name of the medication row, although the row's generic
        ' name is Aspirin.
        Assert.Equal("Cartia", row("LAST_ASPIRIN"))
        Assert.Equal(130.0, CDbl(row("SYSTOLIC")))
        Dim stat As DataRow = ds.Tables("CHD_STAT").Rows(0)
        For Each col As String In New String() {"TOT_PATIENT", "PATIENT_ASPIRIN", "PATIENT_BP", "PATIENT_MI"}
            Assert.Equal(CInt(before(col)) + 1, CInt(stat(col)))
        Next
    End Sub

    <Fact>
    Public Sub DiabetesRegisterBandsTheLatestHbA1c()
        Dim before As DataRow = PatientMeasureDBLayer.GetDiabetesDS().Tables("DIABETES_STAT").Rows(0)
        Dim pid As Integer = RegisterPatient("T90")
        ' An HbA1c of 9.2 must be counted in the 8–10 band and not in the plain HbA1c column,
        ' whose count is expected to stay the same.
        AddReading(pid, "HBA1C", "9.2")
        AddReading(pid, "TOTAL_CHOLESTROL", "3.5")

        Dim ds As DataSet = PatientMeasureDBLayer.GetDiabetesDS()
        Assert.Equal("CODED T90", ds.Tables("DIABETES_DATA").Select("PATIENT_ID = " & pid)(0)("LAST_DIABETES"))
        Dim stat As DataRow = ds.Tables("DIABETES_STAT").Rows(0)
        For Each col As String In New String() {"TOT_PATIENT", "PATIENT_HBA1C8_10", "PATIENT_CHOL"}
            Assert.Equal(CInt(before(col)) + 1, CInt(stat(col)))
        Next
        Assert.Equal(CInt(before("PATIENT_HBA1C")), CInt(stat("PATIENT_HBA1C")))
    End Sub

    <Fact>
    Public Sub RtfOfAStoredNoteNamesItsAuthorAndCarriesAnnotations()
        Dim pid As Integer = NewPatientID()
        ExecuteSql("insert into STAFF (STAFF_CODE, STAFF_TITLE, STAFF_FNAME, STAFF_LNAME) values ('N" & pid & "', 'Dr', 'Jane', 'Note" & pid & "')")
        Dim note As EncounterNote = NewNote(pid, "Chest clear")
        ' The note date is fixed so the RTF header can be checked exactly: 4 March 2026 is written
        ' day first as 04/03/2026.
        note.NotesDate = New Date(2026, 3, 4)
        note.StaffCode = "N" & pid
        EncounterNoteDBLayer.Save(note)

        Dim loaded As EncounterNote = EncounterNoteDBLayer.GetByPatientID(pid, Nothing, Nothing, Nothing, True, True)(0)
        Dim ann As New EncounterAnnotate
        ann.Doctor = "Dr Smith"
        ann.Notes = "Reviewed"
        ' The annotation is added only in memory, after loading. The RTF must still carry the
        ' annotating doctor and the notes.
        loaded.AnnotatedNotes.Add(ann)
        Dim rtf As String = New EncounterTextManager().getRTF(loaded, False)
        ' The RTF opens with the date in bold and then the author in bold, built from the staff
        ' member's title, first name and last name.
        Assert.StartsWith("{\pard\par\b 04/03/2026\b0 \par \b Dr Jane Note" & pid & "\b0 \par ", rtf)
        Assert.Contains("Chest clear", rtf)
        Assert.Contains("Annotation: Dr Smith", rtf)
        Assert.Contains("Reviewed", rtf)
    End Sub
End Class
