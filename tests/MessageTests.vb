Imports Xunit
Imports AllDataObjects

''' <summary>
''' Internal staff messages through MessageFactory and MessageStaffFactory against the test
''' database: sending to several staff (filed in the patient's correspondence), the sent list,
''' the re-order warning, deleting, and a recipient reading, archiving and deleting their copy.
''' </summary>
<Collection("Database")>
Public Class MessageTests

    ''' <summary>
    ''' xUnit passes in the "Database" collection's TestDatabase fixture, and the constructor
    ''' ignores it. Each test here creates staff with its own codes (MSA1, MSA2, MSA3…), so their
    ''' messages do not mix.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    <Fact>
    Public Sub AMessageReachesEachRecipientIsFiledForThePatientAndCanBeDeleted()
        Dim a As Integer = AppointmentTests.NewStaff("MSA1")
        Dim b As Integer = AppointmentTests.NewStaff("MSB1")
        Dim patId As Integer = AppointmentTests.NewPatient("MESSAGED")
        Dim m As New Message()
        m.Importance = "H"
        m.Subject = "Bloods back"
        m.Content = "Please review the bloods"
        m.MessageFrom = "MSS1"
        m.PatientID = patId
        ' Each recipient is a MessageStaff that carries both the staff ID and the staff code. The
        ' code is what shows up in the sent list and in the filed "To:" line.
        Dim recipients As New Collection()
        For Each s As Integer In New Integer() {a, b}
            Dim ms As New MessageStaff()
            ms.StaffID = s
            ms.StaffCode = If(s = a, "MSA1", "MSB1")
            recipients.Add(ms)
        Next
        Dim pat As Patient = PatientFactory.getPatientById(patId)
        ' mv_staff is set to staff a only for the save and cleared in Finally. A failed save then
        ' cannot leave it set for other tests that share the database.
        mv_staff = New StaffDetails(a)
        Try
            MessageFactory.saveMessages(m, recipients, pat)
        Finally
            mv_staff = Nothing
        End Try
        ' The save gives the message its ID. The checks below use that ID to pick out this
        ' message's rows.
        Assert.True(m.ID > 0)

        Dim sent As DataTable = MessageFactory.getSentMessagesbyCode("MSS1")
        ' The sent list has one row per recipient. Filtering on MESSAGE_ID, trimming STAFF_CODE
        ' and sorting makes the check ignore row order and any padding in the code column.
        Assert.Equal(New String() {"MSA1", "MSB1"}, sent.Rows.Cast(Of DataRow)().Where(Function(x) CInt(x("MESSAGE_ID")) = m.ID).Select(Function(x) CStr(x("STAFF_CODE")).Trim()).OrderBy(Function(x) x).ToArray())
        Assert.Equal(2, MessageStaffFactory.getRecipientsbyMsgID(m.ID).Count)
        ' The result is a 1-based Collection: item 1 is the subject and item 3 holds text that
        ' includes the patient's name.
        Dim orig As Collection = MessageFactory.getSubjMessagebyID(m.ID)
        Assert.Equal("Bloods back", orig(1))
        Assert.Contains("MESSAGED", CStr(orig(3)))
        ' The filed correspondence of type MESSAGE holds the content, a new line, then the sender
        ' and the comma-joined recipient codes in the order they were added.
        Assert.Equal("Please review the bloods" & vbNewLine & "From: MSS1 To: MSA1,MSB1", CStr(ExecuteScalar("select PATIENT_CORRESPONDENCE_BLOB from PATIENT_CORRESPONDENCE where PATIENT_ID = " & patId & " and PATIENT_CORRESPONDENCE_TYPE = 'MESSAGE'")))

        MessageFactory.deleteMessage(m.ID)
        ' The delete takes only the message ID, yet the sender's list ends up empty, so both
        ' recipients' rows are gone.
        Assert.Equal(0, MessageFactory.getSentMessagesbyCode("MSS1").Rows.Count)
    End Sub

    <Fact>
    Public Sub AStockBelowItsReorderLevelIsReportedToTheGivenStaff()
        Dim a As Integer = AppointmentTests.NewStaff("MSA2")
        Dim ids As New Collection()
        ids.Add(a)
        ' The arguments are the item name, reorder level 10, current quantity 3, and the staff IDs
        ' to notify. The message goes out from "SYSTEM" and quotes both numbers.
        MessageFactory.sendInventoryTrigger("Gloves MS2", 10, 3, ids)
        ' Single filters on the item name because other tests also send SYSTEM messages into the
        ' same database.
        Dim row As DataRow = MessageFactory.getSentMessagesbyCode("SYSTEM").Rows.Cast(Of DataRow)().Single(Function(x) CStr(x("MESSAGE_CONTENT")).Contains("Gloves MS2"))
        Assert.Equal("Inventory: [Gloves MS2] below ReOrderLevel, Current QTY = 3, ROL = 10", row("MESSAGE_CONTENT"))
        Assert.Equal(a, CInt(row("STAFF_ID")))
    End Sub

    <Fact>
    Public Sub ARecipientReadsUnreadsArchivesUnarchivesAndDeletesAMessage()
        Dim a As Integer = AppointmentTests.NewStaff("MSA3")
        Dim ids As New Collection()
        ids.Add(a)
        MessageFactory.sendInventoryTrigger("Swabs MS3", 10, 3, ids)
        ' Row 0 is this message, since MSA3 was created just above and has received nothing else.
        Dim id As Integer = CInt(MessageStaffFactory.getNewMessagesbyLogin("MSA3", a).Rows(0)("MESSAGE_ID"))

        MessageStaffFactory.markAsReadMessage(a, id)
        Assert.Equal(0, MessageStaffFactory.getNewMessagesbyLogin("MSA3", a).Rows.Count)
        ' Reading takes the message off the new list but keeps it in the full list, with a read
        ' time stamped.
        Assert.False(IsDBNull(MessageStaffFactory.getMessagesbyLogin("MSA3", a).Rows(0)("MESSAGE_READ_DATE_TIME")))
        MessageStaffFactory.markAsUnReadMessage(a, id)
        Assert.Equal(1, MessageStaffFactory.getNewMessagesbyLogin("MSA3", a).Rows.Count)
        MessageStaffFactory.archiveMessage(a, id)
        ' Archiving hides the message from getMessagesbyLogin and moves it to the archived list;
        ' unarchiving reverses both.
        Assert.Equal(0, MessageStaffFactory.getMessagesbyLogin("MSA3", a).Rows.Count)
        Assert.Equal(1, MessageStaffFactory.getArchivedMessagesbyLogin("MSA3", a).Rows.Count)
        MessageStaffFactory.unArchiveMessage(a, id)
        Assert.Equal(0, MessageStaffFactory.getArchivedMessagesbyLogin("MSA3", a).Rows.Count)
        Assert.Equal(1, MessageStaffFactory.getMessagesbyLogin("MSA3", a).Rows.Count)
        ' This delete is keyed by staff ID and message ID, unlike MessageFactory.deleteMessage,
        ' which takes only the message ID.
        MessageStaffFactory.deleteMessage(a, id)
        Assert.Equal(0, MessageStaffFactory.getMessagesbyLogin("MSA3", a).Rows.Count)
    End Sub

End Class
