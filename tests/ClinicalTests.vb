Imports Xunit
Imports FirebirdSql.Data.FirebirdClient
Imports AllDataObjects

''' <summary>
''' The clinical record's jobs against the test database: progress notes with their measurements,
''' coded terms and examinations, allergies, habits, histories, immunisations.
''' </summary>
<Collection("Database")>
Public Class ClinicalTests
    Private ReadOnly db As TestDatabase

    Public Sub New(ByVal fixture As TestDatabase)
        db = fixture
    End Sub

    ''' <summary>A patient ID no other test uses (no PATIENT row is needed by these jobs).</summary>
    Private Function NewPatientID() As Integer
        Return CInt(Scalar("select gen_id(GEN_PATIENT_ID, 1) from rdb$database"))
    End Function

    Private Function Scalar(ByVal sql As String) As Object
        Using conn As New FbConnection(db.ConnectionString)
            conn.Open()
            Using cmd As New FbCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function NewNote(ByVal patientId As Integer, ByVal text As String) As EncounterNote
        Dim note As New EncounterNote
        note.PatientID = patientId
        note.NotesDate = Today
        note.Notes = text
        Return note
    End Function

    <Fact>
    Public Sub ProgressNoteWithExtractedVitalsIsSavedLoadedAndRendered()
        Dim pid As Integer = NewPatientID()
        Dim note As EncounterNote = NewNote(pid, "Review. bp 130/85, weight 80 height 160")
        ExtractMeasurements.Extract(note, note.Notes, Nothing)
        EncounterNoteDBLayer.Save(note)

        Dim loaded As EncounterNote = EncounterNoteDBLayer.GetByPatientID(pid, Nothing, Nothing, Nothing, True, True)(0)
        Assert.Equal(note.ID, loaded.ID)
        Assert.Equal(4, loaded.Measurements.Count)
        Assert.Equal("Review. bp 130/85, weight 80 height 160" & "BP 130/85 Weight 80 Height 160 BMI 31.25" & vbCrLf, _
                     New EncounterTextManager().getPlainText(loaded))
    End Sub

    Private Sub Exec(ByVal sql As String)
        Using conn As New FbConnection(db.ConnectionString)
            conn.Open()
            Using cmd As New FbCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AllergiesAreSavedUpdatedReadAndDeleted()
        Dim pid As Integer = NewPatientID()
        Dim list As New Allergies
        Dim a As Allergy = CType(list.AddNew(), Allergy)
        a.setPatientId(pid)
        a.AllergyName = "penicillin"
        a.Type = AllergyType.SubstanceClass
        a.Reaction = "rash"
        a.Active = True
        AllergyDBLayer.save(list)
        a.Reaction = "anaphylaxis"
        AllergyDBLayer.save(a)

        Dim back As Allergies = AllergyDBLayer.getByPatientID(pid)
        Assert.Equal(1, back.Count)
        Assert.Equal(a.ID, back(0).ID)
        Assert.Equal("PENICILLIN", back(0).AllergyName)
        Assert.Equal(AllergyType.SubstanceClass, back(0).Type)
        Assert.Equal("ANAPHYLAXIS", back(0).Reaction)
        Assert.Equal(Today, back(0).DateAdded.Value)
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
        PatientHabitDBLayer.savePatientHabit(h)

        Dim back As PatientHabit = PatientHabitDBLayer.getPatientHabitById(h.HabitID)
        Assert.Equal(pid, back.PatientID)
        Assert.Equal("EX-SMOKER", back.SmokingHabit)
        Assert.Equal(10, back.SmokingNoInDay)
        Assert.Equal(2, back.AlcoholStdDrinks)
        Assert.Equal(1, CInt(Scalar("select count(*) from PATIENT_S_A_HABIT where PATIENT_ID = " & pid)))
    End Sub

    <Fact>
    Public Sub MedicalHistoryIsSavedCodedFromFreeTextAndDeleted()
        Dim pid As Integer = NewPatientID()
        Dim condition As String = "ASTHMA " & pid
        Dim list As New MedicalHistories
        Dim mh As MedicalHistory = CType(list.AddNew(), MedicalHistory)
        mh.setPatientId(pid)
        mh.Condition = condition
        mh.HistoryDate = New Date(2001, 5, 1)
        Dim other As MedicalHistory = CType(list.AddNew(), MedicalHistory)
        other.setPatientId(pid)
        other.Condition = "NOTES " & pid
        other.HistoryType = MedicalHistoryType.NonMedical
        MedicalHistoryDBLayer.save(list)

        MedicalHistoryDBLayer.UpdateMedHistLinkFreeToCode(condition, "Asth01")
        Dim back As MedicalHistories = MedicalHistoryDBLayer.getMedHistByPatient(pid, Nothing, True)
        Assert.Equal(1, back.Count)
        Dim stored As MedicalHistory = CType(back(0), MedicalHistory)
        Assert.Equal(mh.HistoryID, stored.HistoryID)
        Assert.Equal("Asth01", stored.MedCode)
        Assert.Equal(New Date(2001, 5, 1), stored.HistoryDate)
        Assert.Equal(2, MedicalHistoryDBLayer.getMedHistByPatient(pid).Count)
        MedicalHistoryDBLayer.Delete(stored)
        Assert.Null(MedicalHistoryDBLayer.getMedHistByID(stored.HistoryID))
    End Sub

    <Fact>
    Public Sub FamilyHistoryIsReadInProblemDateOrder()
        Dim pid As Integer = NewPatientID()
        Exec("insert into FAMILY_HISTORY (PATIENT_ID, FAMILY_HISTORY_PROBLEMS, FAMILY_HISTORY_DATE_OF_PROBLEM) values (" & pid & ", 'DIABETES', '2010-01-01')")
        Exec("insert into FAMILY_HISTORY (PATIENT_ID, FAMILY_HISTORY_PROBLEMS, FAMILY_HISTORY_DATE_OF_PROBLEM) values (" & pid & ", 'STROKE', '1990-01-01')")
        Dim back As FamilyHistories = FamilyHistoryDBLayer.getMedHistByPatient(pid)
        Assert.Equal(2, back.Count)
        Assert.Equal("STROKE", CType(back(0), FamilyHistory).Condition)
        Assert.Equal("DIABETES", CType(back(1), FamilyHistory).Condition)
    End Sub

    <Fact>
    Public Sub NoteTermsAreFoundByKeywordAndSavedIntoTheHistory()
        Dim pid As Integer = NewPatientID()
        Exec("insert into ICPC2KEY values (" & pid & ", 'WHEEZY" & pid & "')")
        Exec("insert into ICPC2TRM values (" & pid & ", 'Wheeze', 'Wheezing', 'R03', '001', 30, 'A')")
        Exec("insert into ICPC2TRM values (" & pid + 1 & ", 'Wheeze test', 'Wheeze test', 'R33', '002', 70, 'A')")
        Exec("insert into ICPC2LNK values (" & pid & ", " & pid & ")")
        Exec("insert into ICPC2LNK values (" & pid & ", " & pid + 1 & ")")
        Exec("insert into MED_CODE_LOOKUP values ('W" & pid & "', 'WHEEZY" & pid & " CHEST', 'D', null)")

        Assert.Equal(2, EncICPCTermDBLayer.KeywordSearch("wheezy" & pid, HWSCommon.Enums.ICPCCodeType.CODETYPE_UNDEFINED).Rows.Count)
        Dim found As DataTable = EncICPCTermDBLayer.KeywordSearch("wheezy" & pid, HWSCommon.Enums.ICPCCodeType.DIAGNOSIS)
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
        term.AddToHistory = True
        EncICPCTermDBLayer.Save(term)
        Dim terms As EncICPCTerms = EncICPCTermDBLayer.GetByEncID(note.ID, Nothing)
        Assert.Equal(term.ID, CType(terms(0), EncICPCTerm).ID)
        Assert.Equal(HWSCommon.Enums.ICPCCodeType.DIAGNOSIS, CType(terms(0), EncICPCTerm).CodeType)
        Assert.Equal("WHEEZING", MedicalHistoryDBLayer.getMedHistByID(term.HistInsertedID).Condition)
    End Sub

    <Fact>
    Public Sub VaccineCatalogueAndThePlansForThePatientsAge()
        Dim id As Integer = NewPatientID()
        Exec("insert into HVAC_CATEGORY values (" & id & ", 'Childhood')")
        Exec("insert into HVACCINE_MASTER values (" & id & ", " & id & ", 'Vaccine " & id & "', 'V', '0', '0')")
        Exec("insert into HVACCINE_MASTER values (" & id + 1 & ", " & id & ", 'Old " & id & "', 'V', '1', '0')")
        Exec("insert into VACCINATION_PLAN values (" & id & ", 'Plan A " & id & "', '1', 0, 1000, null, '0')")
        Exec("insert into VACCINATION_PLAN values (" & id + 1 & ", 'Plan F " & id & "', '1', 0, 1000, 'F', '0')")
        Exec("insert into VACCINATION_PLAN values (" & id + 2 & ", 'Plan ATSI " & id & "', '1', 0, 1000, null, '1')")
        Exec("insert into VACCINATION_PLAN values (" & id + 3 & ", 'Plan old " & id & "', '1', 1000, 2000, null, '0')")

        Dim names As New List(Of String)
        For Each v As Vaccine In VaccineDBLayer.GetVaccineList()
            names.Add(v.Name)
        Next
        Assert.Contains("Vaccine " & id, names)
        Assert.DoesNotContain("Old " & id, names)
        Assert.Equal("Childhood", CStr(VaccineMasterDBLayer.GetVaccineList().Select("HVACM_ID = " & id)(0)("HVACC_CAT_NAME")))

        Dim pat As New PatientDetails
        pat.ID = id
        pat.DOB = Today.AddYears(-30)
        pat.sex = "M"
        Dim plans As New List(Of String)
        For Each p As VaccinationPlan In VaccinationPlanDBLayer.getPlansbyAge(pat)
            If p.Name.EndsWith(" " & id) Then plans.Add(p.Name)
        Next
        Assert.Equal(New String() {"Plan A " & id}, plans.ToArray())
    End Sub

    <Fact>
    Public Sub ImmunisationsOfAPatientAndTheDueListAndTheNoteText()
        Dim pid As Integer = NewPatientID()
        Exec("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, PVCP_VM_NAME, PVCP_DATE_DUE, PVCP_DATE_COMPLETED) values (" & pid & ", 'MMR', '2020-02-01', '2020-02-01')")
        Exec("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, PVCP_VM_NAME, PVCP_DATE_DUE) values (" & pid & ", 'DTPA', '2020-01-01')")
        Exec("insert into PATIENT_VACC_CARE_PLAN (PATIENT_ID, PVCP_VM_NAME, PVCP_DATE_DUE) values (" & pid & ", 'FLU', '2999-01-01')")

        Dim all As DataTable = PatientVaccineDBLayer.getPatientVaccinesbyPatientIDDT(pid)
        Assert.Equal(New String() {"DTPA", "MMR", "FLU"}, all.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("PVCP_VM_NAME"))).ToArray())
        Dim due As DataRow() = PatientVaccineDBLayer.getPatientVaccinesbyDueDateDT().Select("PATIENT_ID = " & pid)
        Assert.Equal("DTPA", CStr(due.Single()("PVCP_VM_NAME")))
        Assert.Equal("DTPA", CStr(PatientVaccineDBLayer.getPatientVaccinesbyIDDT(CInt(due(0)("PVCP_ID"))).Rows(0)("PVCP_VM_NAME")))

        Dim note As EncounterNote = NewNote(pid, "")
        Dim immu As New EncImmu
        immu.Type = VaccinationEventType.VaccineCompleted
        immu.Name = "DTPA"
        note.Immus.Add(immu)
        Assert.Equal(" \pard \i Vaccine: \i0  \par Completed:DTPA \par ", New EncounterTextManager().getSystemText(note))
    End Sub
End Class
