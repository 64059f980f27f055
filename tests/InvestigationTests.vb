Imports Xunit
Imports AllDataObjects
Imports HWSCommon

' Pathology and radiology requests, HL7 results and the results inbox, against the test database.
<Collection("Database")>
Public Class InvestigationTests

    ''' <summary>
    ''' Takes the fixture only so xUnit joins the class to the "Database" collection; it keeps
    ''' nothing, since the helpers reach the database themselves.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ' A requesting doctor (staff are set up outside this library).
    Private Function NewDoctor(ByVal t As String) As StaffDetails
        ' Uses the first eight characters of t, so t must be at least eight long or Substring
        ' throws.
        Dim code As String = "D" & t.Substring(0, 8)
        ' The provider number is the one ReceivedResult puts on its results and the inbox tests
        ' query by.
        ExecuteSql("insert into STAFF (STAFF_CODE, STAFF_TITLE, STAFF_FNAME, STAFF_LNAME, STAFF_PROVIDER_NO, STAFF_DELETED) values ('" & code & "', 'Dr', 'Ann', 'Smith', '2345678A', '0')")
        Return StaffFactory.getStaffByCode(code)
    End Function

    ' A lab saved through PathologyFactory, found again by its code.
    Private Shared Function NewLab(ByVal t As String, Optional ByVal eorderType As Integer = 0) As Pathology
        Dim lab As New Pathology
        lab.Code = "L" & t.Substring(0, 8)
        lab.Name = "Lab " & t
        lab.address.suburb = "Carlton"
        lab.Phone1 = "0399990000"
        ' EorderPathType is set only for a positive type, so the default 0 leaves the lab without
        ' an e-order type.
        If eorderType > 0 Then lab.EorderPathType = eorderType
        PathologyFactory.savePathology(lab)
        ' Re-read by code to get the saved ID and stored values; the code is unique per tag, so
        ' the first match is this lab.
        Return PathologyFactory.getPathologyByCode(lab.Code)(0)
    End Function

    ' A new request for two tests and one observation, as the request screen fills it.
    Private Function NewRequest(ByVal t As String, ByVal pat As PatientDetails, ByVal doc As StaffDetails, ByVal lab As Pathology) As PathologyRequest
        ' Each master row ends with the tag so the loops below pick only this test's rows from the
        ' shared tables; the codes and coding type reappear in the e-order OBR segments.
        ExecuteSql("insert into PD_REQUEST_MASTER (PD_REQUEST_MASTER_NAME, PD_REQUEST_MASTER_CODE, PD_REQUEST_MASTER_CODE_TYPE) values ('FBC " & t & "', '26604007', 'SCT')")
        ExecuteSql("insert into PD_REQUEST_MASTER (PD_REQUEST_MASTER_NAME, PD_REQUEST_MASTER_CODE, PD_REQUEST_MASTER_CODE_TYPE) values ('LFT " & t & "', '26958001', 'SCT')")
        ExecuteSql("insert into PD_OBSERVATION_MASTER (PD_OBSERVATION_MASTER_NAME) values ('Fatigue " & t & "')")
        Dim pr As New PathologyRequest
        pr.RequestedPatient = pat
        pr.RequestingDoctor = doc
        pr.RequestPathology = lab
        pr.Notes = "Fasting"
        pr.isUrgent = True
        pr.IsDB = True
        pr.SelectedRequests = New RequestsCollection
        ' Nothing lists every request master; SelectedRequests keeps the order returned, which
        ' later checks expect as FBC then LFT.
        For Each r As Requests In RequestMasterDBLayer.getAllRequests(Nothing)
            If r.Name.EndsWith(t) Then pr.SelectedRequests.Add(r)
        Next
        pr.SelectedObservations = New ObservationsCollection
        For Each o As Observations In ObservationMasterDBLayer.getAllObservations()
            If o.Name.EndsWith(t) Then pr.SelectedObservations.Add(o)
        Next
        Return pr
    End Function

    <Fact>
    Public Sub PathologyRequestIsSavedWithItsTestsObservationsAndCopies()
        Dim t As String = Tag()
        Dim pat As PatientDetails = PatientTests.Register("Path")
        Dim pr As PathologyRequest = NewRequest(t, pat, NewDoctor(t), NewLab(t))
        Dim copies As New AddBooks
        copies.Add(New AddBook(77))
        ' Saving assigns pr.ID.
        PathologyRequestFactory.saveRequest(pr, copies)
        Assert.True(pr.ID > 0)

        Dim back As PathologyRequest = PathologyRequestFactory.GetRequestByID(pr.ID)
        Assert.Equal(pat.ID, back.PatientID)
        ' Notes are stored upper-cased: "Fasting" returns as "FASTING".
        Assert.Equal("FASTING", back.Notes)
        Assert.True(back.isUrgent)
        Assert.True(back.IsDB)
        Assert.Equal(Today, back.RequestDate)
        Assert.Equal("LAB " & t, back.RequestPathology.Name)
        Assert.Equal("SMITH", back.RequestingDoctor.Name.lastName.ToUpper())
        Assert.Equal(77, back.Copies(0).AddBookID)
        ' The request string joins the test names, each followed by "; ".
        Assert.Equal("FBC " & t & "; LFT " & t & "; ", PathologyRequestFactory.getRequestString(pr.ID))
        Assert.Equal("FATIGUE " & t & "; ", PathologyRequestFactory.getObservationString(pr.ID))
        ' A newly registered patient has only this request, so it is first in both the past and
        ' the unmatched lists.
        Assert.Equal(pr.ID, PathologyRequestFactory.getPastRequests(pat.ID, False)(0).ID)
        Assert.Equal(pr.ID, PathologyRequestFactory.getUnmatchedPastRequests(pat.ID)(0).ID)
    End Sub

    <Fact>
    Public Sub RadiologyRequestIsSavedWithItsExaminationsSidesAndCopies()
        Dim t As String = Tag()
        Dim pat As PatientDetails = PatientTests.Register("Rad")
        Dim rad As New Radiology
        rad.Code = "R" & t.Substring(0, 8)
        rad.Name = "Imaging " & t
        rad.Suburb = "Parkville"
        RadiologyDBLayer.Save(rad)
        ' The name reads back upper-cased, as it does for labs.
        Assert.Equal("IMAGING " & t, RadiologyDBLayer.GetByID(rad.ID).Name)

        ' The provider's print layout is kept per provider.
        Dim layout As New RadiologySetting
        layout.RadiologyID = rad.ID
        layout.PatientName = 4
        layout.PatientNameLeft = 12
        RadiologySettingDBLayer.Save(layout)
        ' The layout is found again by the provider's ID, not by an ID of its own.
        Assert.Equal(12, RadiologySettingDBLayer.GetByID(rad.ID).PatientNameLeft)

        ExecuteSql("insert into RD_REQUEST_MASTER (RD_REQUEST_MASTER_NAME) values ('XRAY KNEE " & t & "')")
        ExecuteSql("insert into RD_OBSERVATION_MASTER (RD_OBSERVATION_MASTER_NAME) values ('PAIN " & t & "')")
        Dim exams As New RDItems
        For Each it As RDItem In RDItemDBLayer.GetAllNonDeleted()
            If it.Name.EndsWith(t) Then
                ' Side is a set of flags; Left Or Right shows as "(Left,Right)" after the
                ' examination name in the request string.
                it.Side = Enums.Side.Left Or Enums.Side.Right
                exams.Add(it)
            End If
        Next
        Dim obs As New RDObsItems
        For Each it As RDObsItem In RDObsItemDBLayer.GetAll()
            If it.Name.EndsWith(t) Then obs.Add(it)
        Next

        Dim req As New RadiologyRequest
        req.RequestedPatient = pat
        req.RequestingDoctor = NewDoctor(t)
        req.RequestRadiology = rad
        req.Notes = "Fall"
        req.SelectedRequests = exams
        req.SelectedObservations = obs
        Dim copies As New AddBooks
        copies.Add(New AddBook(55))
        RadiologyRequestDBLayer.Save(req, copies)
        Assert.True(req.ID > 0)

        Dim back As RadiologyRequest = RadiologyRequestDBLayer.GetByID(req.ID)
        Assert.Equal(pat.ID, back.PatientID)
        Assert.Equal("FALL", back.Notes)
        Assert.Equal(rad.ID, back.RadiologyID)
        Assert.Equal("IMAGING " & t, back.RadiologyName)
        Assert.Equal(55, back.Copies(0).AddBookID)
        Assert.Equal("XRAY KNEE " & t & "(Left,Right); ", RadiologyRequestDBLayer.getRequestString(req.ID))
        Assert.Equal("PAIN " & t & "; ", RadiologyRequestDBLayer.getObservationString(req.ID))
        Assert.Equal(req.ID, RadiologyRequestDBLayer.GetByPatientID(pat.ID)(0).ID)
    End Sub

    <Fact>
    Public Sub DownloadedResultFilesAreStoredInTheDocumentStore()
        Dim t As String = Tag()
        ' A folder per tag holds the lab's outgoing folder, the download folder and the store, so
        ' runs do not collide.
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), "labdl-" & t)
        Dim outbox As String = IO.Directory.CreateDirectory(IO.Path.Combine(root, "lab")).FullName
        Dim inbox As String = IO.Directory.CreateDirectory(IO.Path.Combine(root, "download")).FullName
        IO.File.WriteAllText(IO.Path.Combine(outbox, "R" & t & ".oru"), "MSH|^~\&|LAB|" & t)
        ' StorePath is shared, so the old value is restored in Finally for the tests that follow.
        Dim oldStore As String = DocumentStoreManager.StorePath
        DocumentStoreManager.StorePath = IO.Path.Combine(root, "store")
        Try
            ' The user's download program, kept in the user's settings file.
            Downloaders.StaffID = 900000 + New Random().Next(99999)
            Dim dls As Downloaders = Downloaders.getInstance()
            Dim dl As Downloader = CType(dls.AddNew(), Downloader)
            dl.Name = "Lab " & t
            dl.ExecPath = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LabDownload.exe")
            ' Both folder paths are quoted so they survive spaces; the program is given the source
            ' folder first and the target second.
            dl.Parameters = """" & outbox & """ """ & inbox & """"
            dl.DownloadFolder = inbox
            dls.Save()
            ' StaffID is switched away and back before getInstance, after which the saved program
            ' is expected, its name upper-cased.
            Dim staff As Integer = Downloaders.StaffID
            Downloaders.StaffID = staff + 1
            Downloaders.StaffID = staff
            dls = Downloaders.getInstance()
            Assert.Equal("LAB " & t, dls(0).Name)

            Dim done As New Threading.ManualResetEvent(False)
            Dim files As IList = Nothing
            Dim errs As String = Nothing
            ' The handler keeps the file list and error text, then sets done; WaitOne allows 60
            ' seconds before the test fails.
            AddHandler dls.ProcessingComplete, Sub(sender As Object, fl As IList, err As String)
                                                   files = fl
                                                   errs = err
                                                   done.Set()
                                               End Sub
            dls(0).IsSelected = True
            dls.Process()
            Assert.True(done.WaitOne(60000))
            Assert.Equal("", errs)
            ' The list holds the file's path in the download folder, and the store holds exactly
            ' one copy of its text.
            Assert.Equal(IO.Path.Combine(inbox, "R" & t & ".oru"), CStr(files(0)))
            Dim stored As String() = IO.Directory.GetFiles(DocumentStoreManager.StorePath)
            Assert.Single(stored)
            Assert.Equal("MSH|^~\&|LAB|" & t, IO.File.ReadAllText(stored(0)))
        Finally
            DocumentStoreManager.StorePath = oldStore
        End Try
    End Sub

    <Fact>
    Public Sub PdfAttachmentDecodesAloneBesideAnotherAttachment()
        ' The request is built in memory only; the first ED line carries RTF and no identifier,
        ' the second a PDF under identifier "PDF". Each value follows the ED layout of
        ' caret-separated source, type, subtype, encoding and Base64 data.
        Dim rq As New HL7RequestDBObject(1)
        Dim rtf As New HL7ResultDBObject
        rtf.ResOBXValueType = "ED"
        rtf.ResOBXObsValue = "^text^RTF^Base64^" & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("{\rtf1 report}"))
        rq.addResult(rtf)
        Dim pdf As New HL7ResultDBObject
        pdf.ResOBXValueType = "ED"
        pdf.ResOBXObsIdentifier = "PDF"
        pdf.ResOBXObsValue = "^application^PDF^Base64^" & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("%PDF-1.4 only"))
        rq.addResult(pdf)
        ' Only the PDF line's data is decoded, so the RTF beside it does not end up in the bytes.
        Assert.Equal("%PDF-1.4 only", Text.Encoding.ASCII.GetString(PathologyTextManager.getPDF(rq).ToArray()))
    End Sub

    <Fact>
    Public Sub ReceivedResultRendersAsRtfAndItsPdfAttachmentDecodes()
        Dim t As String = Tag()
        Dim pat As PatientDetails = PatientTests.Register("Render")
        Dim coll As HL7RequestDBObjectCollection = ReceivedResult(t, -1, pat)
        Dim pdf As New HL7ResultDBObject
        ' ID "3" follows the two lines ReceivedResult adds.
        pdf.ResOBXID = "3"
        pdf.ResOBXValueType = "ED"
        pdf.ResOBXObsIdentifier = "PDF"
        pdf.ResOBXObsValue = "^application^PDF^Base64^" & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("%PDF-1.4 " & t))
        coll(0).Results.Add(pdf)
        ' The PDF is saved with the other lines, and the request is read back and loaded so the
        ' checks cover stored data.
        HL7MessageProcessDBLayer.saveResults(coll)
        Dim rq As HL7RequestDBObject = ForPatient(pat, ImportedID(t))
        HL7MessageProcessDBLayer.loadResults(rq)

        Dim isED As Boolean
        ' isED comes back True because an ED line is present; the RTF shows the value, its range
        ' in parentheses and the "H" flag in bold colour 3.
        Dim rtf As String = PathologyTextManager.getRTFFormat(rq, False, True, True, False, isED)
        Assert.StartsWith("{\rtf1", rtf)
        Assert.Contains("135", rtf)
        Assert.Contains("(115-165)", rtf)
        Assert.Contains("\cf3\b H ", rtf)
        Assert.Contains("PDF Document", rtf)
        Assert.True(isED)
        Assert.Equal("%PDF-1.4 " & t, Text.Encoding.ASCII.GetString(PathologyTextManager.getPDF(rq).ToArray()))
        ' The lab's own report text is shown instead of the lines when preferred.
        Assert.Contains("Comment: " & t, PathologyTextManager.getRTFFormat(rq, True, False, True, False, isED))

        ' The print preference is shared; it is set to Show for this print and put back afterward.
        Dim pref As New UserPref
        pref.Value = UserPref.PreferenceValue.Show
        Dim before As Object = UserPreferences.getInstance().Item(Preferences.Path_Print_Demographic)
        UserPreferences.getInstance().Item(Preferences.Path_Print_Demographic) = pref
        Dim printed As String = PathologyTextManager.getPrintRtf(pat, ForPatientAll(pat))
        UserPreferences.getInstance().Item(Preferences.Path_Print_Demographic) = before
        ' The print includes the patient's last name and the lab's report text.
        Assert.Contains(pat.name.lastName.ToUpper(), printed.ToUpper())
        Assert.Contains("Comment: " & t, printed)
    End Sub

    <Fact>
    Public Sub FollowUpTaskOfAReviewedResultReachesTheAssignedDoctorsInbox()
        Dim t As String = Tag()
        Dim pat As PatientDetails = PatientTests.Register("Task")
        Dim owner As StaffDetails = NewDoctor(t)
        ' A second doctor from a fresh tag, so the two staff codes differ.
        Dim doc As StaffDetails = NewDoctor(Tag())
        HL7MessageProcessDBLayer.saveResults(ReceivedResult(t, -1, pat))
        Dim rq As HL7RequestDBObject = ForPatient(pat, ImportedID(t))
        ' CurrStaff is shared; it is cleared in Finally so later tests start with no current
        ' staff.
        modDeclare.CurrStaff = owner
        Try
            ' The reviewer files the result for follow-up and hands the task to a colleague.
            HL7MessageProcessDBLayer.updateStatus(rq, "ACTION", owner.Key, True, owner.Key)
            ' The task is looked up by result type, request ID and patient ID.
            Dim tsk As Task = Task.GetTask(Task.Type.Pathology, rq.ID, pat.ID)
            tsk.Subject = "Follow up " & t
            tsk.Detail.AssignedToUsers.Add(doc.ID)
            TaskDBlayer.Save(tsk)

            Dim owned As HL7RequestDBObject = Nothing
            ' The owner's list carries the request with its task attached.
            For Each r As HL7RequestDBObject In HL7MessageProcessDBLayer.getQuickOwnerRequests()
                If r.ID = rq.ID Then owned = r
            Next
            Assert.Equal(tsk.ID, owned.Tsk.ID)
            ' The saved list for the new patient holds only this request, with its task and both
            ' result lines.
            Dim saved As HL7RequestDBObject = HL7MessageProcessDBLayer.getSavedRequestsbyPatID(pat.ID, True, False)(0)
            Assert.Equal(tsk.ID, saved.Tsk.ID)
            Assert.Equal(2, saved.Results.Count)

            ' As the assigned doctor, the request appears in getRequestsForMe with status ACTION.
            modDeclare.CurrStaff = doc
            Dim mine As HL7RequestDBObject = Nothing
            For Each r As HL7RequestDBObject In HL7MessageProcessDBLayer.getRequestsForMe()
                If r.ID = rq.ID Then mine = r
            Next
            Assert.Equal(tsk.ID, mine.Tsk.ID)
            Assert.Equal("ACTION", mine.Status)
            Assert.Equal(2, mine.Results.Count)
        Finally
            modDeclare.CurrStaff = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub ReceivedResultsAreFoundByTheirRequestIDs()
        ' Two requests of one patient, so at least one request id differs from the patient id.
        Dim pat As PatientDetails = PatientTests.Register("ByID")
        ' Each tag yields its own request; getRequestByID must return the request whose ID was
        ' asked for.
        For Each t As String In {Tag(), Tag()}
            HL7MessageProcessDBLayer.saveResults(ReceivedResult(t, -1, pat))
            Dim id As Integer = ImportedID(t)
            Assert.Equal(id, HL7MessageProcessDBLayer.getRequestByID(id).ID)
        Next
    End Sub

    <Fact>
    Public Sub AnUnseenResultFromAnUnknownDoctorIsListedBesideEveryDoctorsOwn()
        Dim t As String = Tag()
        ' Reception staff have no provider number.
        ExecuteSql("insert into STAFF (STAFF_CODE, STAFF_FNAME, STAFF_LNAME, STAFF_DELETED) values ('R" & t.Substring(0, 8) & "', 'Rita', 'Desk', '0')")
        Dim coll As HL7RequestDBObjectCollection = ReceivedResult(t, -1, PatientTests.Register("Unknown"))
        ' "9", six tag characters and "X" make a provider number no staff has; the result still
        ' appears in the list queried for "2345678A".
        coll(0).RefDoctorProviderNo = "9" & t.Substring(0, 6) & "X"
        HL7MessageProcessDBLayer.saveResults(coll)
        Assert.True(InList(HL7MessageProcessDBLayer.getQuickDoctorsUnSeenRequests("2345678A"), ImportedID(t)))
    End Sub

    <Fact>
    Public Sub EOrderMessageIsWrittenFromTheRequestAndMarksItUploaded()
        Dim t As String = Tag()
        ' Next(900000) gives 0 to 899999, so the type ID lies between 1000 and 900999.
        Dim typeId As Integer = 1000 + New Random().Next(900000)
        ' SEQ_NO starts at 0, so the first message is number 1 and the next is 2.
        ExecuteSql("insert into EORDER_PATH_TYPE (EORDER_PATH_TYPE_ID, FILEPREFIX, SEQ_NO, DEFAULT_RECEIVE_APP, DEFAULT_RECEIVE_FAC) values (" & typeId & ", 'EO" & t.Substring(0, 6) & "', 0, 'LABAPP', 'LABFAC')")
        Dim prac As New Practice
        prac.Name = "Practice " & t
        prac.address = New Address
        prac.MinorID = "MIN" & t.Substring(0, 4)
        prac.Phone1 = "0390001111"
        PracticeFactory.savePractice(prac)
        Dim pracId As Integer = prac.ID
        Dim pat As PatientDetails = PatientTests.Register("Order")
        Dim pr As PathologyRequest = NewRequest(t, pat, NewDoctor(t), NewLab(t, typeId))
        ' The "&" is written as the HL7 escape "\T\" and the text upper-cased, under code ZZZZ.
        pr.TextRequest = "Vitamin D & B12"
        PathologyRequestFactory.saveRequest(pr)
        Assert.Equal("EO" & t.Substring(0, 6), EorderPath.GetFilePrefix(typeId))

        Dim order As New EorderPath
        Dim msgId As String = order.GetMessageID(PracticeFactory.getPracticeById(pracId))
        Dim ms As New IO.MemoryStream
        Dim d As HL7Data = order.GenerateHL7(msgId, pr.ID, typeId, pracId, ms)
        ' HL7 segments end with a carriage return; splitting MSH on "|" puts MSH-n at index n-1,
        ' since MSH-1 is the separator itself: index 3 is the sending facility, 4 the receiving
        ' application, 8 the message type, 9 the control ID and 12 the sequence number.
        Dim segs As String() = Text.Encoding.ASCII.GetString(ms.ToArray()).Split(ControlChars.Cr)
        Dim msh As String() = segs(0).Split("|"c)
        Assert.Equal("MIN" & t.Substring(0, 4), msh(3))
        Assert.Equal("LABAPP", msh(4))
        Assert.Equal("ORM^O01", msh(8))
        Assert.Equal(msgId, msh(9))
        Assert.Equal("1", msh(12))
        Assert.StartsWith("PID|1||", segs(1))
        Assert.Contains("|" & pat.name.lastName.ToUpper() & "^ORDER^", segs(1))
        Assert.EndsWith("|BULKBILL", segs(2))
        ' Placer numbers are the request ID, "-", and the test's 1-based position: the second test
        ' gets pr.ID-2, which is also stored in PD_REQUEST_ISSUED.
        Assert.StartsWith("ORC|NW|" & pr.ID & "-1^MIN" & t.Substring(0, 4) & "||" & pr.ID & "|IP", segs(3))
        ' Each OBR is followed by one other segment, so the three OBRs sit at indexes 4, 6 and 8;
        ' the first carries the observations and the notes.
        Assert.StartsWith("OBR|1|" & pr.ID & "-1||26604007^FBC " & t & "^SCT", segs(4))
        Assert.Contains("|FATIGUE " & t & ";  FASTING|", segs(4))
        Assert.StartsWith("OBR|2|" & pr.ID & "-2||26958001^LFT " & t & "^SCT", segs(6))
        Assert.StartsWith("OBR|3|" & pr.ID & "-3||ZZZZ^VITAMIN D \T\ B12^SCT-RCPA", segs(8))
        Assert.Equal("BLG|R|BULKBILL", segs(9))

        Dim back As PathologyRequest = PathologyRequestFactory.GetRequestByID(pr.ID)
        ' Generating the message marks the request "U" and stores the message ID and sequence
        ' number.
        Assert.Equal("U", back.UploadStatus)
        Assert.Equal(msgId, back.UploadMessageID)
        Assert.Equal("1", back.UploadSeqNo)
        Assert.Equal(pr.ID & "-2", ExecuteScalar("select PD_REQUEST_UP_PLACER_NO from PD_REQUEST_ISSUED where PD_REQUEST_ID = " & pr.ID & " and PD_REQUEST_MASTER_NAME = 'LFT " & t & "'"))
        ' Each message to the lab takes its next sequence number.
        Assert.Equal(2, order.GenerateHL7(order.GetMessageID(PracticeFactory.getPracticeById(pracId)), pr.ID, typeId, pracId, New IO.MemoryStream).SequenceNo)
    End Sub

    <Fact>
    Public Sub MissingResultsTickedAreIgnoredAndTheOthersStay()
        Dim lab As String = "LAB" & Tag()
        ' Two gaps for a facility name unique to this test, neither yet ignored.
        ExecuteSql("insert into MISSING_PATH (SENDING_FACILITY, MESSAGE_SEQUENCE_NO, IGNORE) values ('" & lab & "', '17', '0')")
        ExecuteSql("insert into MISSING_PATH (SENDING_FACILITY, MESSAGE_SEQUENCE_NO, IGNORE) values ('" & lab & "', '18', '0')")
        Assert.True(HL7MessageProcessDBLayer.HasMissingResult())
        Dim dt As DataTable = HL7MessageProcessDBLayer.GetMissingResult()
        For Each dr As DataRow In dt.Select("SENDING_FACILITY = '" & lab & "' and MESSAGE_SEQUENCE_NO = '17'")
            ' "Remove" is a column GetMissingResult adds to the table; ticking it for 17 makes
            ' UpdateMissingResult drop that row from the list.
            dr("Remove") = True
        Next
        HL7MessageProcessDBLayer.UpdateMissingResult(dt)
        Dim left As DataRow() = HL7MessageProcessDBLayer.GetMissingResult().Select("SENDING_FACILITY = '" & lab & "'")
        Assert.Single(left)
        Assert.Equal("18", left(0)("MESSAGE_SEQUENCE_NO"))
    End Sub

    <Fact>
    Public Sub FavouriteTestAndExaminationSetsComeBackWithTheirItems()
        Dim t As String = Tag()
        Dim doc As StaffDetails = NewDoctor(t)
        Dim pr As PathologyRequest = NewRequest(t, PatientTests.Register("Fav"), doc, NewLab(t))
        Dim pf As New Favorite
        pf.Name = "Screen " & t
        pf.Type = FavoriteDBlayer.PATHOLOGY_TYPE
        pf.isShared = True
        ' Reuses the request's two tests in their order, so LFT is at index 1 when read back.
        pf.myRequests = pr.SelectedRequests
        FavoriteDBlayer.save(pf)

        ExecuteSql("insert into RD_REQUEST_MASTER (RD_REQUEST_MASTER_NAME) values ('CT HEAD " & t & "')")
        Dim rf As New Favorite
        rf.Name = "Head " & t
        rf.Type = FavoriteDBlayer.RADIOLOGY_TYPE
        ' Radiology favourites are read for CurrStaff, matched by SavedByCode.
        rf.SavedByCode = doc.Key
        rf.RDRequests = New RDItems
        For Each it As RDItem In RDItemDBLayer.GetAllNonDeleted()
            If it.Name.EndsWith(t) Then
                it.Side = Enums.Side.Right
                rf.RDRequests.Add(it)
            End If
        Next
        FavoriteDBlayer.save(rf)

        Dim inSet As Favorite = Nothing
        For Each f As Favorite In PathologyFavorites.getInstance().Fav
            If f.ID = pf.ID Then inSet = f
        Next
        Assert.Equal(2, inSet.myRequests.Count)
        Assert.Equal("LFT " & t, inSet.myRequests(1).Name)

        modDeclare.CurrStaff = doc
        Try
            Dim mine As Favorites = FavoriteDBlayer.getRadiologyFavoritebyStaffCode()
            Assert.Equal(rf.ID, mine(0).ID)
            Assert.Equal(Enums.Side.Right, mine(0).RDRequests(0).Side)
        Finally
            modDeclare.CurrStaff = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub AFavouriteRenamedOnlyInLetterCaseIsSaved()
        Dim t As String = Tag()
        Dim doc As StaffDetails = NewDoctor(t)
        Dim rf As New Favorite
        rf.Name = "head " & t
        rf.Type = FavoriteDBlayer.RADIOLOGY_TYPE
        rf.SavedByCode = doc.Key
        FavoriteDBlayer.save(rf)
        ' Only the letter case changes; the second save must still update the name, which comes
        ' back in mixed case unlike the upper-cased names elsewhere.
        rf.Name = "Head " & t
        FavoriteDBlayer.save(rf)
        modDeclare.CurrStaff = doc
        Try
            Assert.Equal("Head " & t, FavoriteDBlayer.getRadiologyFavoritebyStaffCode()(0).Name)
        Finally
            modDeclare.CurrStaff = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub LabIsUpdatedAndADeletedLabLeavesTheList()
        Dim lab As Pathology = NewLab(Tag())
        lab.Name = "Renamed " & lab.Code
        PathologyFactory.savePathology(lab)
        ' One row for the code shows the rename updated the lab rather than adding another.
        Assert.Equal(1, PathologyFactory.getPathologyByCode(lab.Code).Count)
        Assert.Equal("RENAMED " & lab.Code, PathologyFactory.getPathologyById(lab.ID).Name)
        Assert.Contains(PathologyFactory.getAllPathology().Cast(Of Pathology)(), Function(p) p.ID = lab.ID)
        ' isDeleted is a "1"/"0" string; "1" drops the lab from getAllPathology.
        lab.isDeleted = "1"
        PathologyFactory.savePathology(lab)
        Assert.DoesNotContain(PathologyFactory.getAllPathology().Cast(Of Pathology)(), Function(p) p.ID = lab.ID)
    End Sub

    <Fact>
    Public Sub EveryNewDownloadProgramIsKept()
        ' A fresh staff number starts from an empty list.
        Downloaders.StaffID = 900000 + New Random().Next(99999)
        Dim dls As Downloaders = Downloaders.getInstance()
        For i As Integer = 1 To 3
            CType(dls.AddNew(), Downloader).Name = "Lab " & i
        Next
        dls.Save()
        Dim staff As Integer = Downloaders.StaffID
        Downloaders.StaffID = staff + 1
        Downloaders.StaffID = staff
        ' The three programs come back in the order added, names upper-cased.
        Assert.Equal({"LAB 1", "LAB 2", "LAB 3"}, Downloaders.getInstance().Cast(Of Downloader)().Select(Function(d) d.Name))
    End Sub

    <Fact>
    Public Sub SavingAgainAddsNoCopyOfAnUnchangedDownloadProgram()
        Downloaders.StaffID = 900000 + New Random().Next(99999)
        Dim staff As Integer = Downloaders.StaffID
        ' Adds one program, saves, reloads by switching StaffID, saves again unchanged and
        ' reloads; one program must remain.
        CType(Downloaders.getInstance().AddNew(), Downloader).Name = "Lab"
        Downloaders.getInstance().Save()
        Downloaders.StaffID = staff + 1
        Downloaders.StaffID = staff
        Downloaders.getInstance().Save()
        Downloaders.StaffID = staff + 1
        Downloaders.StaffID = staff
        Assert.Equal(1, Downloaders.getInstance().Count)
    End Sub

    ' A received result as the caller's parser fills it: one OBR with its PIT text and OBX lines.
    Friend Shared Function ReceivedResult(ByVal t As String, ByVal requestId As Integer, ByVal pat As PatientDetails) As HL7RequestDBObjectCollection
        Dim coll As New HL7RequestDBObjectCollection
        ' File name and control ID carry the tag so each call makes a distinct file record.
        coll.FileName = "RES" & t & ".oru"
        coll.FileControl = "FC" & t
        ' -1 marks a request not yet saved.
        Dim rq As New HL7RequestDBObject(requestId)
        rq.ObsDate = New Date(2026, 12, 1)
        rq.MessageDate = New Date(2026, 12, 2)
        rq.MessageControlID = "MC" & t
        rq.FillerOrderNo = "FO" & t
        ' The same provider number NewDoctor gives its doctor, and the one the inbox lists are
        ' queried by.
        rq.RefDoctorProviderNo = "2345678A"
        rq.RefDoctorLName = "Jones"
        rq.RefPatient.name.lastName = "Citizen"
        rq.RefPatient.name.firstName = "Jane"
        rq.RefPatient.rAddr.suburb = "Carlton"
        rq.UniversalSrvIDIdentifier = "FBC"
        rq.UniversalSrvIDText = "Full blood count"
        ' The "Comment: " line carries the tag, which is what the report-text checks search for.
        rq.RequestPittData = "Haemoglobin normal." & vbCrLf & "Comment: " & t
        ' The result is matched to pat, so it appears in that patient's lists.
        rq.SetSystemPatient(pat)
        rq.PatientFound = 1
        Dim hb As New HL7ResultDBObject
        hb.ResOBXID = "1"
        hb.ResOBXValueType = "NM"
        hb.ResOBXObsIdentifier = "718-7"
        hb.ResOBXObsIdentifierText = "Haemoglobin"
        ' 135 lies inside 115-165, and this line has no abnormal flag.
        hb.ResOBXObsValue = "135"
        hb.ResOBXUnitsText = "g/L"
        hb.ResOBXReferencesRange = "115-165"
        rq.Results.Add(hb)
        Dim bg As New HL7ResultDBObject
        bg.ResOBXID = "2"
        bg.ResOBXValueType = "FT"
        bg.ResOBXObsIdentifier = "TXT"
        ' Two spaces separate "Blood Group" from the value that BloodGroupValue returns; flag H
        ' here is the only abnormal flag, and the saved request reads as abnormal.
        bg.ResOBXObsValue = "Blood Group  O Rh(D) Positive"
        bg.ResOBXAbnormalFlag = "H"
        rq.Results.Add(bg)
        coll.Add(rq)
        Return coll
    End Function

    Private Shared Function ImportedID(ByVal t As String) As Integer
        ' The filler order number "FO" & t is set by ReceivedResult and unique per tag.
        Return CInt(ExecuteScalar("select PD_PORQ_ID from PD_PATIENT_OBSERVATION_REQUEST where PATIENT_OBS_FILLER_ORDER_NO = 'FO" & t & "'"))
    End Function

    Private Shared Function InList(ByVal coll As HL7RequestDBObjectCollection, ByVal id As Integer) As Boolean
        For Each r As HL7RequestDBObject In coll
            If r.ID = id Then Return True
        Next
        Return False
    End Function

    Private Shared Function ForPatientAll(ByVal pat As PatientDetails) As HL7RequestDBObjectCollection
        Return HL7MessageProcessDBLayer.getRequestListByPatID(pat.ID, True)
    End Function

    ''' <summary>
    ''' Returns Nothing when the patient has no request with that ID, which the check after delete
    ''' relies on.
    ''' </summary>
    Private Shared Function ForPatient(ByVal pat As PatientDetails, ByVal id As Integer) As HL7RequestDBObject
        For Each r As HL7RequestDBObject In HL7MessageProcessDBLayer.getRequestListByPatID(pat.ID, True)
            If r.ID = id Then Return r
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ImportedResultKeepsItsTextAndLinesAndIsNotTakenTwice()
        Dim t As String = Tag()
        Dim pat As PatientDetails = PatientTests.Register("Result")
        Dim coll As HL7RequestDBObjectCollection = ReceivedResult(t, -1, pat)
        ' Message details are recorded before saving; saveResults returns the number of requests
        ' added: 1 here, 0 when the same file is saved again.
        HL7MessageProcessDBLayer.saveMessageDetails(coll.FileName, coll.FileControl, 1)
        Assert.Equal(1, HL7MessageProcessDBLayer.saveResults(coll))
        Dim id As Integer = ImportedID(t)
        ' The saved ID is copied to the in-memory request so saveProcessedMessage links the
        ' control ID to it.
        coll(0).setId(id)
        HL7MessageProcessDBLayer.saveProcessedMessage(coll)
        ' The ack file name is stored upper-cased, with the ack marked sent.
        HL7MessageProcessDBLayer.updateMessageDetails(coll.FileName, "ACK" & t & ".hl7")

        Dim rq As HL7RequestDBObject = ForPatient(pat, id)
        ' The service text is stored upper-cased, while the report text keeps its case and line
        ' break.
        Assert.Equal("FULL BLOOD COUNT", rq.UniversalSrvIDText)
        Assert.Equal("Haemoglobin normal." & vbCrLf & "Comment: " & t, rq.RequestPittData)
        Assert.True(rq.IsAbnormal)
        Assert.Equal("0", rq.isSeen)
        HL7MessageProcessDBLayer.loadResults(rq)
        Assert.Equal(2, rq.Results.Count)
        Assert.Equal("135", rq.Results(0).ResOBXObsValue)
        Assert.True(rq.hasBloodGroup)
        Assert.Equal("O Rh(D) Positive", rq.BloodGroupValue)
        Assert.Equal("ACK" & t & ".HL7", ExecuteScalar("select PD_MSG_ACK_FILE_NAME from PD_MSG_DETAILS where PD_MSG_ACK_SENT = '1' and PD_MSG_FILE_NAME_ID = 'RES" & t & ".ORU'"))
        Assert.Equal(id, CInt(ExecuteScalar("select PD_PORQ_ID from PD_MSG_PROCESSED where PD_MSG_CONTROL_ID = 'MC" & t & "'")))

        ' The same file read again adds no request.
        Assert.Equal(0, HL7MessageProcessDBLayer.saveResults(ReceivedResult(t, -1, pat)))
    End Sub

    <Fact>
    Public Sub InboxMarksAResultReadSeenAndInactive()
        Dim t As String = Tag()
        Dim pat As PatientDetails = PatientTests.Register("Result")
        HL7MessageProcessDBLayer.saveResults(ReceivedResult(t, -1, pat))
        Dim rq As HL7RequestDBObject = ForPatient(pat, ImportedID(t))
        Assert.True(rq.Active)
        Assert.True(InList(HL7MessageProcessDBLayer.getQuickUnSeenRequests(), rq.ID))
        Assert.True(InList(HL7MessageProcessDBLayer.getQuickDoctorsUnSeenRequests("2345678A"), rq.ID))
        Assert.True(HL7MessageProcessDBLayer.hasPendingResults(pat.ID))

        ' Marking read, setting status and priority, and making inactive each persist, as the
        ' reload shows.
        HL7MessageProcessDBLayer.markRead(rq)
        HL7MessageProcessDBLayer.updateStatus(rq, "NORMAL", "DOC1", True, "DOC2")
        HL7MessageProcessDBLayer.updatePriority(rq, "URGENT", "DOC1")
        HL7MessageProcessDBLayer.makeInActive(rq.ID)
        rq = ForPatient(pat, rq.ID)
        Assert.True(rq.Read)
        Assert.Equal("1", rq.isSeen)
        Assert.Equal("NORMAL", rq.Status)
        Assert.Equal("URGENT", rq.Priority)
        Assert.Equal("DOC1", rq.AuthorisedBy)
        Assert.True(rq.InTask)
        Assert.False(rq.Active)
        Assert.False(InList(HL7MessageProcessDBLayer.getQuickUnSeenRequests(), rq.ID))
        ' Once seen with status NORMAL the result leaves the unseen list, appears in the follow-up
        ' lists, and the patient has no pending results.
        Assert.True(InList(HL7MessageProcessDBLayer.getQuickDoctorsFollowupRequests("2345678A"), rq.ID))
        Assert.True(InList(HL7MessageProcessDBLayer.getQuickFollowupRequests(), rq.ID))
        Assert.False(HL7MessageProcessDBLayer.hasPendingResults(pat.ID))

        ' The reviewer's notes and a cleared follow-up go back through PORQ_UPDATE.
        rq.Notes = "Call patient"
        ' Notes are upper-cased; False clears the follow-up, and DOC3 becomes the authoriser.
        HL7MessageProcessDBLayer.updatePORQRequests(rq, "DOC3", False)
        rq = ForPatient(pat, rq.ID)
        Assert.Equal("CALL PATIENT", rq.Notes)
        Assert.Equal("DOC3", rq.AuthorisedBy)
        Assert.False(rq.InTask)

        ' Deleting removes the request and its result rows.
        HL7MessageProcessDBLayer.delete(rq)
        Assert.Null(ForPatient(pat, rq.ID))
        Assert.Equal(0, CInt(ExecuteScalar("select count(*) from PD_PATIENT_OBSERVATION_RESULT where PD_PORQ_ID = " & rq.ID)))
    End Sub

End Class
