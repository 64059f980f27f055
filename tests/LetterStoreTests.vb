Imports Xunit
Imports HWSCommon

''' <summary>
''' The document jobs' stores against the test database: letter templates and their sharing, the
''' correspondence store and the doctors' in-trays, referrals, and the e-health record drafts and log.
''' </summary>
<Collection("Database")>
Public Class LetterStoreTests

    ''' <summary>
    ''' Saves a new template, saves it again as an update, and then checks whether user -5 sees it
    ''' before and after it is shared with everyone. The random eight-character name suffix keeps
    ''' repeated runs from clashing on the template name.
    ''' </summary>
    <Fact>
    Public Sub TemplateIsSavedUpdatedSharedWithAllAndListedForAnotherUser()
        Dim tm As New TemplateMaster
        tm.TName = "Referral letter " & Guid.NewGuid().ToString("N").Substring(0, 8)
        tm.TType = "LETTER"
        tm.TStreamTypeStr = "RichTextFormat"
        ' The content is a minimal RTF string. Nothing in this test expands the angle-bracket
        ' field, so it is just literal text that must come back unchanged.
        tm.setContent("{\rtf1 Dear <Addressee:Name>\par}")
        TemplateMasterDBLayer.Save(tm)
        ' The first Save must fill TID. The test expects a value above 10, not merely a nonzero
        ' one.
        Assert.True(tm.TID > 10)

        tm.setContent("{\rtf1 Dear Doctor\par}")
        ' TID is now set, so this second Save is expected to update the same row rather than add
        ' another. The read-back by TID shows this.
        TemplateMasterDBLayer.Save(tm)
        Dim back As TemplateMaster = TemplateMasterDBLayer.GetByID(tm.TID)
        Assert.Equal("{\rtf1 Dear Doctor\par}", back.Content)
        ' The stored name comes back upper-cased, so the local name is upper-cased before the
        ' comparison.
        Assert.Equal(tm.TName.ToUpper(), back.TName)

        ' Another user sees it only once it is shared with everyone.
        Assert.DoesNotContain(TemplateMasterDBLayer.GetByUserID(-5).Cast(Of TemplateMaster)(), Function(t) t.TID = tm.TID)
        ' Only IsShareall decides visibility here. saveShare receives an empty TemplateShares, so
        ' no per-login entries play any part in user -5 seeing the template.
        tm.IsShareall = True
        TemplateMasterDBLayer.saveShare(tm, New TemplateShares)
        Assert.Contains(TemplateMasterDBLayer.GetByUserID(-5).Cast(Of TemplateMaster)(), Function(t) t.TID = tm.TID)
    End Sub

    ''' <summary>
    ''' Walks two logins through the share list. Ticking one entry and saving shares the template
    ''' with that login alone. A fresh read then shows the stored tick with ShareChanged cleared,
    ''' and unticking and saving removes the share again.
    ''' </summary>
    <Fact>
    Public Sub TemplateSharedWithOneLoginIsListedForItAndUnsharedAgain()
        Dim tm As New TemplateMaster
        tm.TName = "Shared letter " & Guid.NewGuid().ToString("N").Substring(0, 8)
        tm.TStreamTypeStr = "RichTextFormat"
        tm.setContent("{\rtf1 Dear Doctor\par}")
        TemplateMasterDBLayer.Save(tm)
        ' Each new login gets its own staff row, so both must appear in the list that
        ' findSharedUsers returns.
        Dim ann As Login = LoginTests.NewLogin("pw1")
        Dim bob As Login = LoginTests.NewLogin("pw2")
        ' Single throws if a login has no entry or more than one, so this helper also checks that
        ' the share list holds exactly one entry per login.
        Dim entryOf = Function(shares As TemplateShares, l As Login) shares.Cast(Of TemplateShare)().Single(Function(s) s.Loginid = l.ID)
        ' True when the template is among those GetByUserID lists for the given login's ID.
        Dim listed = Function(l As Login) TemplateMasterDBLayer.GetByUserID(l.ID).Cast(Of TemplateMaster)().Any(Function(t) t.TID = tm.TID)

        Dim users As TemplateShares = TemplateMasterDBLayer.findSharedUsers(tm)
        Assert.Equal(ann.StaffCode, entryOf(users, ann).StaffCode)
        ' A newly made template starts with no share ticked for a login.
        Assert.False(entryOf(users, ann).Share)
        entryOf(users, ann).Share = True
        ' This overload takes the template and the edited list; the later unshare uses the
        ' overload that takes only the list.
        TemplateMasterDBLayer.saveShare(tm, users)
        Assert.True(listed(ann))
        ' The other login still cannot see the template, which shows the share applies per login
        ' and not to everyone.
        Assert.False(listed(bob))

        ' Read back, the login it is shared with is ticked and unchanged; unticked, it is unshared.
        users = TemplateMasterDBLayer.findSharedUsers(tm)
        Assert.True(entryOf(users, ann).Share)
        ' Freshly read entries have ShareChanged False, so the flag reflects edits made after
        ' loading rather than the stored Share value.
        Assert.False(entryOf(users, ann).ShareChanged)
        Assert.False(entryOf(users, bob).Share)
        entryOf(users, ann).Share = False
        ' Unticking the entry and saving through the list-only overload removes the share, so the
        ' template drops out of that login's list.
        TemplateMasterDBLayer.saveShare(users)
        Assert.False(listed(ann))
    End Sub

    ''' <summary>
    ''' Follows one correspondence item through four steps: saved into the doctor's in-tray,
    ''' finalised, marked as removed by its health-record document ID, and deleted.
    ''' </summary>
    <Fact>
    Public Sub CorrespondenceGoesThroughTheInTrayAndIsFinalised()
        ' A fresh patient ID keeps the in-tray count independent of rows left by other tests.
        Dim patientID As Integer = NewPatientID()
        Dim corr As New Correspondence
        corr.PatientID = patientID
        corr.CorrespondenceType = "Specialist"
        corr.Subject = "Cardiology report"
        corr.CorrDate = Today
        corr.CorrIsLetter = "2"
        corr.DocumentStatus = "1"
        ' getDoctorsIntray is later called with this same value, so the in-tray read belongs to
        ' this item's doctor and should hold this one item.
        corr.DoctorID = patientID
        ' The document ID is built from the patient ID, so PCEHRRemoved can later reach this item
        ' alone through it.
        corr.PCEHRDocID = "DOC-" & patientID
        ' save is expected to return True and to fill ID on the object passed in.
        Assert.True(CorrespondenceDBLayer.save(corr, True))
        Assert.True(corr.ID > 0)

        Dim tray As Correspondences = CorrespondenceDBLayer.getDoctorsIntray(patientID)
        Assert.Equal(1, tray.Count)
        ' The subject is stored upper-cased.
        Assert.Equal("CARDIOLOGY REPORT", tray(0).Subject)

        ' Stage 3 (awaiting finalising) moves to stage 1; the PCEHR removal marks the subject.
        corr.CorrIsLetter = "3"
        ' The change to stage 3 is saved first, so FinalizeDocument works on the stored stage-3
        ' row.
        CorrespondenceDBLayer.save(corr, True)
        CorrespondenceDBLayer.FinalizeDocument(corr)
        ' The item is looked up by its document ID, and " (Removed)" is appended to its subject,
        ' as the read-back shows.
        CorrespondenceDBLayer.PCEHRRemoved("DOC-" & patientID)
        Dim back As Correspondence = CorrespondenceDBLayer.getByID(corr.ID)
        Assert.Equal("1", back.CorrIsLetter)
        Assert.Equal("CARDIOLOGY REPORT (Removed)", back.Subject)
        ' Once at stage 1, the item has left the in-tray.
        Assert.Empty(CorrespondenceDBLayer.getDoctorsIntray(patientID))

        ' delete with False is expected to return True. Afterwards getByID returns Nothing for
        ' that ID.
        Assert.True(CorrespondenceDBLayer.delete(back, False))
        Assert.Null(CorrespondenceDBLayer.getByID(corr.ID))
    End Sub

    ''' <summary>
    ''' Sets up three referrals for one patient: an old one and a recent one for doctor 3, and a
    ''' newer one for doctor 4. The lookup prefers the newest current referral of the requested
    ''' doctor, falls back to any doctor's, and returns Nothing when none is current.
    ''' </summary>
    <Fact>
    Public Sub LastValidReferralIsTheNewestCurrentOneOfTheDoctorElseOfAnyDoctor()
        Dim patientID As Integer = NewPatientID()
        ' This referral stays active to the end but is never returned. Its issue date of 20 months
        ' back leaves it outside the Standard referral period.
        Dim old As Referral = NewReferral(patientID, 3, Today.AddMonths(-20))
        Dim current As Referral = NewReferral(patientID, 3, Today.AddMonths(-2))
        Dim other As Referral = NewReferral(patientID, 4, Today.AddMonths(-1))
        ReferralDBLayer.Save(old)
        ReferralDBLayer.Save(current)
        ReferralDBLayer.Save(other)

        Assert.Equal(current.ID, ReferralDBLayer.GetLastValidReferralByPatientID(patientID, 3).ID)
        ' Doctor 9 has no referral, so the lookup falls back to the newest current one of any
        ' doctor: doctor 4's, issued one month back.
        Assert.Equal(other.ID, ReferralDBLayer.GetLastValidReferralByPatientID(patientID, 9).ID)

        current.Active = False
        ReferralDBLayer.Save(current)
        other.Active = False
        ReferralDBLayer.Save(other)
        ' With both recent referrals inactive, only the 20-month-old one is still active, and it
        ' does not count as valid. So Nothing comes back, even with the fallback.
        Assert.Null(ReferralDBLayer.GetLastValidReferralByPatientID(patientID, 3))
    End Sub

    ''' <summary>
    ''' Builds an unsaved, active, standard-period referral from a GP for the given patient, doctor
    ''' and issue date. The fixed provider fields play no part in the lookups tested.
    ''' </summary>
    Private Shared Function NewReferral(ByVal patientID As Integer, ByVal doctorID As Integer, ByVal issued As Date) As Referral
        Dim r As New Referral
        r.PatientID = patientID
        r.DoctorID = doctorID
        r.ProviderNo = "2345671A"
        r.ProviderFamilyName = "Specialist"
        r.ReferralPeriodType = Enums.ReferralPeriodType.Standard
        r.IsRefarralFromGP = True
        r.ReferralIssueDt = issued
        r.Active = True
        Return r
    End Function

    <Fact>
    Public Sub HealthRecordDraftAndLogAreStoredAndReadBack()
        Dim patientID As Integer = NewPatientID()
        Dim draft As New PCEHRDraft
        draft.PatientID = patientID
        draft.StaffID = 1
        draft.CreateDate = Today
        draft.DocType = GPC.Interfaces.EPCEHRDocType.EventSummary
        draft.DataSet = "<summary>allergies: none</summary>"
        PCEHRDraftDBLayer.Save(draft)
        ' ID is nullable, so Save must fill it before .Value is read; reading Value with no value
        ' set throws.
        Assert.Equal("<summary>allergies: none</summary>", PCEHRDraftDBLayer.GetByID(draft.ID.Value).DataSet)

        Dim log As New PCEHRLog
        log.LogDate = Today
        log.LogTime = Now
        log.LogStaffCode = "DR1"
        log.PatientID = patientID
        log.LogText = "Summary uploaded"
        PCEHRLogDBLayer.Save(log)
        ' The log text comes back upper-cased, whereas the draft's data set above comes back
        ' exactly as saved.
        Assert.True(log.LogID > 0)
        Assert.Equal("SUMMARY UPLOADED", PCEHRLogDBLayer.GetByID(log.LogID).LogText)
    End Sub

    ''' <summary>
    ''' Writes one summary item as XML inside an Items wrapper and stores it as a draft's data set.
    ''' It then parses the stored text and rebuilds the item to check that all seven fields survive.
    ''' </summary>
    <Fact>
    Public Sub SharedHealthSummaryItemsWrittenToADraftAreReadBack()
        Dim patientID As Integer = NewPatientID()
        ' The ampersand in the name must be escaped in the XML and read back as the plain
        ' character.
        Dim item As New SharedHealthSummaryItem With {.ItemType = SharedHealthItemType.Immunisation, .PatientID = patientID,
            .ReferenceID = 7, .Name = "MMR & boost", .Selected = True, .Code = "C1", .CodeType = CodeType.MBS}
        Dim draft As New PCEHRDraft With {.PatientID = patientID, .StaffID = 1, .CreateDate = Today,
            .DocType = GPC.Interfaces.EPCEHRDocType.SharedHealthSummary, .DataSet = "<Items>" & item.WriteXML() & "</Items>"}
        PCEHRDraftDBLayer.Save(draft)

        Dim doc As New Xml.XmlDocument
        doc.LoadXml(PCEHRDraftDBLayer.GetByID(draft.ID.Value).DataSet)
        ' The item's element is taken as the first child of the Items root. The cast assumes the
        ' first node WriteXML emits is an element.
        Dim back As SharedHealthSummaryItem = SharedHealthSummaryItem.LoadFromXML(CType(doc.DocumentElement.FirstChild, Xml.XmlElement))
        ' Comparing two string arrays checks all seven fields in one assertion, and a failure
        ' shows which position differs.
        Assert.Equal({"Immunisation", patientID.ToString(), "7", "MMR & boost", "True", "C1", "MBS"},
            {back.ItemType.ToString(), back.PatientID.ToString(), back.ReferenceID.ToString(), back.Name, back.Selected.ToString(), back.Code, back.CodeType.ToString()})
    End Sub

    ''' <summary>
    ''' Merges two pages of directory search results with one local address-book entry. Every online
    ''' hit is listed after the local one, even one sharing its source ID. A source ID seen on both
    ''' pages is listed only once.
    ''' </summary>
    <Fact>
    Public Sub DirectoryHitsAreAddedOnceBesideTheLocalEntriesWithTheirPages()
        ' The local entry shares source ID HPII-1 with the first online hit, yet both are expected
        ' in the result.
        Dim local As New AddBook
        local.SourceID = "HPII-1"
        Dim first As New GPC.SMShared.SMSearchResult
        first.CurrUrl = "page2"
        first.PrevUrl = "page1"
        first.SMObjects.Add(New GPC.SMShared.SMPractioner With {.SourceID = "HPII-1", .LastName = "Online", .Active = True})
        first.SMObjects.Add(New GPC.SMShared.SMPractioner With {.SourceID = "HPII-2", .LastName = "Second", .Active = True})
        Dim second As New GPC.SMShared.SMSearchResult
        second.NextUrl = "page2"
        ' HPII-2 comes again on the second page under another surname. Only one HPII-2 entry is
        ' expected, and only IDs, not names, are checked.
        second.SMObjects.Add(New GPC.SMShared.SMPractioner With {.SourceID = "HPII-2", .LastName = "Again", .Active = True})

        Dim res As AggregatedResult = AggregatedResult.AggregateResults(
            New List(Of GPC.SMShared.SMSearchResult) From {first, second}, New List(Of AddBook) From {local})

        ' The local entry never hides an online one; an online one found twice is listed once.
        Assert.Equal(3, res.AddBooks.Count)
        Assert.Equal("LOCAL", res.AddBooks(0).Source)
        Assert.Equal({"HPII-1", "HPII-2"}, res.AddBooks.Skip(1).Select(Function(a) a.SourceID).ToArray())
        ' The first page's PrevUrl is the only previous link expected. No next link is expected:
        ' the only NextUrl points at page2, which the first result already reports as its current
        ' page.
        Assert.Equal({"page1"}, res.PrevUrl.ToArray())
        Assert.Empty(res.NextUrl)
    End Sub

    ''' <summary>
    ''' Saves a letter whose RTF is held inline in Data and runs the move of old letters into the
    ''' document store. It then checks that the row points at a file, loads back to the same text,
    ''' and refuses to load once its stored hash no longer matches.
    ''' </summary>
    <Fact>
    Public Sub OldLettersMoveIntoTheDocumentStoreAndLoadBackCheckedByTheirHash()
        Dim p As PatientDetails = PatientTests.Register("Olive")
        Dim corr As New Correspondence
        corr.PatientID = p.ID
        corr.CorrespondenceType = "LETTER"
        corr.CorrIsLetter = "1"
        corr.CorrDate = Today
        corr.Data = "{\rtf1\ansi Dear Doctor\par}"
        corr.StaffID = 7
        CorrespondenceDBLayer.save(corr, True)

        ' A logged-on staff member is set before the move. Its ID 4 differs from the letter's
        ' StaffID 7, and the check below shows the moved letter keeps 7.
        modDeclare.mv_staff = New StaffDetails(4)
        CorrespondenceDBLayer.UpdateOlDletters()

        Dim back As Correspondence = CorrespondenceDBLayer.getByID(corr.ID)
        ' After the move, the RTF is no longer held inline.
        Assert.True(String.IsNullOrEmpty(back.Data))
        Assert.Equal(7, back.StaffID)
        ' The stored file path begins with the patient's number followed by an underscore.
        Assert.StartsWith(PatientDBLayer.getPatientNumber(p.ID) & "_", back.FilePath)
        Dim tx As New TXTextControl.TextControl
        LetterDocument.LoadLetterFromCorr(tx, back)
        ' Loading goes through the stored file into a text control. The plain text of this
        ' one-paragraph RTF ends with CRLF.
        Assert.Equal("Dear Doctor" & vbCrLf, tx.Text)

        ' A hash that cannot match the file's content makes loading throw InvalidDataException
        ' instead of filling the control.
        back.DocumentHash = "0"
        Assert.Throws(Of IO.InvalidDataException)(Sub() LetterDocument.LoadLetterFromCorr(tx, back))
    End Sub

    ''' <summary>
    ''' Sends a letter to an address-book recipient as an HL7 referral file in a temporary outbox.
    ''' It then checks the message segments, the embedded PDF, the correspondence's sent status and
    ''' control ID, and the single email-log row.
    ''' </summary>
    <Fact>
    Public Sub LetterGoesOutAsAnHl7ReferralFileAndIsMarkedSentAndLogged()
        ' An eight-character upper-case suffix makes the practice name, staff code, recipient
        ' surname and outbox folder unique for each run.
        Dim t As String = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim prac As New Practice
        prac.Name = "Practice " & t
        prac.address = New Address
        PracticeFactory.savePractice(prac)
        Dim pat As PatientDetails = PatientTests.Register("Letty")
        ' The staff row is inserted directly with surname SENDER and first name ANN, which the OBR
        ' check below expects back in that order.
        Dim staffId As Integer = CInt(ExecuteScalar("insert into STAFF (STAFF_CODE, STAFF_FNAME, STAFF_LNAME, STAFF_PROVIDER_NO) values ('L" & t.Substring(0, 6) & "', 'ANN', 'SENDER', '2345671A') returning STAFF_ID"))
        Dim ab As New AddBook
        ab.FirstName = "Kim"
        ab.LastName = "Heart" & t
        ab.ProvNo = "3456781B"
        ab.MessageId = "heart@clinic"
        AddBookDbLayer.saveAddBook(ab)
        Dim corr As New Correspondence
        corr.PatientID = pat.ID
        corr.CorrespondenceType = "LETTER"
        corr.CorrDate = Today
        CorrespondenceDBLayer.save(corr, True)
        Dim outbox As String = IO.Path.Combine(IO.Path.GetTempPath(), "outbox-" & t)
        IO.Directory.CreateDirectory(outbox)
        ' The PDF bytes are only a marker string. The test looks for their Base64 form in the
        ' message and never needs a valid PDF.
        Dim pdf As New IO.MemoryStream(Text.Encoding.ASCII.GetBytes("%PDF-1.4 letter"))

        ' The call is expected to return the string SUCCESS and to write exactly one .ref file
        ' into the outbox folder passed to it.
        Assert.Equal("SUCCESS", EmailLetter.GenerateEmailLetter("", outbox, corr.ID, prac.ID, pat.ID, staffId, ab.ID, "PDF",
            HWSCommon.Enums.AddBookMessageType.None, pdf, ab.ID, "", "ACC1"))

        Dim files As String() = IO.Directory.GetFiles(outbox, "*.ref")
        Assert.Single(files)
        Dim msg As String = IO.File.ReadAllText(files(0))
        Assert.StartsWith("MSH|", msg)
        Assert.Contains("REF^I12", msg)
        ' HL7 segments are separated by carriage returns, so the OBR segment is found by its
        ' prefix after splitting on CR.
        Dim obr As String = msg.Split(ChrW(13)).First(Function(seg) seg.StartsWith("OBR|"))
        ' With the segment name at index 0, field 16 of OBR holds the staff name as surname^given
        ' name, followed by empty components and a final L.
        Assert.Equal("SENDER^ANN^^^^^L", obr.Split("|"c)(16))
        Assert.Contains(Convert.ToBase64String(pdf.ToArray()), msg)
        Dim back As Correspondence = CorrespondenceDBLayer.getByID(corr.ID)
        Assert.Equal("SENT", back.EmailStatus)
        ' The message control ID stored on the correspondence equals the file name without its
        ' .ref extension.
        Assert.Equal(IO.Path.GetFileNameWithoutExtension(files(0)), back.EmailMessageCtrlID)
        ' Exactly one EMAIL_LOG row is expected for this correspondence.
        Assert.Equal(1, CInt(ExecuteScalar("select count(*) from EMAIL_LOG where CORR_ID = " & corr.ID)))
    End Sub

End Class
