Imports Xunit
Imports AllDataObjects

''' <summary>
''' Recalls through AppRecallFactory against the test database: saving, the recall list search,
''' renaming a recall name, the front desk's action and the soft delete.
''' </summary>
<Collection("Database")>
Public Class RecallTests

    ''' <summary>
    ''' xUnit passes in the Database collection's fixture. The body does not use it.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    Friend Shared Function NewRecall(ByVal pat As Integer, ByVal doc As Integer, ByVal name As String, ByVal due As Date) As AppRecall
        Dim r As AppRecall = AppRecallFactory.createNewAppRecall()
        r.Name = name
        r.Reason = "Check up"
        r.RecallCreated = Today
        r.RecallDue = due
        r.RecallPatientID = pat
        r.DoctorID = doc
        r.DoctorCode = "RCD1"
        ' Saving here gives the recall its ID, and it is no longer new.
        AppRecallFactory.saveRecall(r)
        Return r
    End Function

    <Fact>
    Public Sub ARecallIsSavedFoundByTheListAndActionedAtTheFrontDesk()
        Dim doc As Integer = AppointmentTests.NewStaff("RCD1")
        Dim pat As Integer = AppointmentTests.NewPatient("RECALLED")
        Dim r As AppRecall = NewRecall(pat, doc, "PAP SMEAR RC1", Today.AddDays(-2))
        Assert.False(r.IsNew)
        r.Reason = "Repeat test"
        AppRecallFactory.saveRecall(r)
        Dim back As AppRecall = AppRecallFactory.getRecallbyID(r.ID)
        ' The reason is stored upper-cased.
        Assert.Equal("REPEAT TEST", back.Reason)
        Assert.Equal(Today.AddDays(-2), back.RecallDue)

        ' Recall names and doctor IDs go in as bracketed lists, e.g. "('PAP SMEAR RC1')" and
        ' "(57)". An overdue search over the last seven days up to today finds the recall that was
        ' due two days ago.
        Dim found As DataTable = AppRecallFactory.search("('PAP SMEAR RC1')", "(" & doc & ")", Due.Overdue, False, False, Today.AddDays(-7), Today, False, False, Nothing)
        Assert.Equal(1, found.Rows.Count)
        Assert.Equal("RECALLED", found.Rows(0)("PATIENT_LNAME"))
        Assert.Equal("RCD1", found.Rows(0)("STAFF_CODE"))

        ' ReceptionAction records the current mv_staff code as the actioning staff member. It is
        ' cleared afterwards so other tests do not see it.
        mv_staff = New StaffDetails(doc)
        mv_staff.Key = "RCD1"
        Dim row As DataRow = found.Rows(0)
        row("RECALL_ACTIONED") = "1"
        row("RECALL_NOTES") = "Phoned, left message"
        ' Marking the row actioned with notes stamps RECALL_ACTIONED_DATE on the row passed in and
        ' stores one action carrying those notes.
        AppRecallFactory.ReceptionAction(row)
        mv_staff = Nothing
        Assert.False(IsDBNull(row("RECALL_ACTIONED_DATE")))
        back = AppRecallFactory.getRecallbyID(r.ID)
        Assert.True(back.Actioned)
        Assert.Equal("RCD1", back.ActionedStaff)
        Assert.Equal(1, back.NoOfAction)
        Assert.Equal(1, back.Actions.Count)
        Assert.Equal("Phoned, left message", back.Actions(0).Notes)
        ' The action time is compared by time of day against the stored RECALL_ACTION row.
        Assert.Equal(CType(ExecuteScalar("select RECALL_ACTION_TIME from RECALL_ACTION where RECALL_ID = " & r.ID), TimeSpan), back.Actions(0).ActionTime.TimeOfDay)
        ' With these flags, the recall now that it is actioned no longer turns up in the search.
        Assert.Equal(0, AppRecallFactory.search("('PAP SMEAR RC1')", Nothing, Due.Overdue, False, False, Nothing, Nothing, True, False, False).Rows.Count)
    End Sub

    <Fact>
    Public Sub NotesAndChangesThatCannotBeStoredRaiseAnError()
        Dim r As AppRecall = NewRecall(AppointmentTests.NewPatient("NOTED"), AppointmentTests.NewStaff("RCD3"), "ECG RC3", Today.AddDays(3))
        AppRecallFactory.UpdateNotes(r.ID, "Called twice")
        Assert.Equal("Called twice", CStr(ExecuteScalar("select RECALL_NOTES from APPOINTMENT_RECALL where RECALL_ID = " & r.ID)))
        ' RECALL_NOTES holds 2000 characters and RECALL_REASON 500: longer text fails to store.
        Assert.ThrowsAny(Of Exception)(Sub() AppRecallFactory.UpdateNotes(r.ID, New String("x"c, 2001)))
        r.Reason = New String("y"c, 501)
        Assert.ThrowsAny(Of Exception)(Sub() AppRecallFactory.saveRecall(r))
    End Sub

    <Fact>
    Public Sub MergingRenamesTheRecallsAndDeletedOnesLeaveThePatientsList()
        Dim doc As Integer = AppointmentTests.NewStaff("RCD2")
        Dim pat As Integer = AppointmentTests.NewPatient("MERGED")
        Dim keep As AppRecall = NewRecall(pat, doc, "FLU SHOT RC2", Today.AddDays(5))
        Dim gone As AppRecall = NewRecall(pat, doc, "INFLUENZA RC2", Today.AddDays(6))
        ' Every recall named with the first argument is renamed to the second, so the old name
        ' drops out of the list of distinct names.
        AppRecallFactory.MergeRecall("INFLUENZA RC2", "FLU SHOT RC2")
        Assert.Equal("FLU SHOT RC2", AppRecallFactory.getRecallbyID(gone.ID).Name)
        Assert.DoesNotContain("INFLUENZA RC2", AppRecallFactory.getDistinctRecallName().Rows.Cast(Of DataRow)().Select(Function(x) CStr(x(0))))

        ' The delete is soft: it only marks the recall deleted. The patient's list leaves it out,
        ' so only the kept recall remains.
        AppRecallFactory.deleteRecall(gone)
        Assert.True(gone.IsDeleted)
        Dim left As AppRecalls = AppRecallFactory.getRecallbyPatientID(pat)
        Assert.Equal(1, left.Count)
        Assert.Equal(keep.ID, left(0).ID)
    End Sub

End Class
