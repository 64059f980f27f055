Imports System.IO
Imports Xunit
Imports AllDataObjects

''' <summary>
''' Tasks through Task and TaskDBLayer against the test database: a task made, assigned, given
''' an action and an attachment (kept in the document store), found in the assignee's inbox,
''' completed (its next due date follows the recurrence) and deleted.
''' </summary>
<Collection("Database")>
Public Class TaskTests

    ''' <summary>
    ''' xUnit passes in the shared TestDatabase. Taking it makes sure the database exists before any
    ''' test here runs.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>
    ''' Sets the shared mv_staff that stands for the logged-in staff member, whose inbox
    ''' GetInboxTasks returns. Every test clears it in Finally so the next test starts logged out.
    ''' </summary>
    Private Shared Sub LogIn(ByVal id As Integer, ByVal code As String)
        mv_staff = New StaffDetails(id)
        mv_staff.Key = code
    End Sub

    <Fact>
    Public Sub ATaskIsAssignedActionedAttachedCompletedAndDeleted()
        Dim owner As Integer = AppointmentTests.NewStaff("TSK1")
        Dim nurse As Integer = AppointmentTests.NewStaff("TSK2")
        Dim pat As Integer = AppointmentTests.NewPatient("TASKED")
        ' Each test gets a fresh store directory, so attachment files from different tests never
        ' mix.
        Dim store As String = Path.Combine(Path.GetTempPath(), "taskstore-" & Guid.NewGuid().ToString("N"))
        HWSCommon.DocumentStoreManager.StorePath = store
        Dim file As String = Path.Combine(Path.GetTempPath(), "taskresult-" & Guid.NewGuid().ToString("N") & ".txt")
        System.IO.File.WriteAllText(file, "Hb 120")
        Try
            LogIn(owner, "TSK1")
            Dim t As Task = Task.GetTask(Task.Type.General, -1, pat)
            t.Subject = "Phone patient about result"
            ' The task starts yesterday and recurs every 3 days. It is due yesterday, and
            ' completing it moves it to yesterday + 3 = today + 2.
            t.StartDtTm = Today.AddDays(-1)
            t.IsActive = True
            Dim r As New TaskRecurrence()
            r.TskRecurrPattern = TaskRecurrence.TaskRecurrencePattern.Daily
            r.Daily = New Daily()
            r.Daily.EveryNDays = 3
            t.SetRecurrence(r)
            t.Detail.AssignedToUsers.Add(nurse)
            Dim ac As TaskAction = CType(t.AddAction(TaskAction.Type.SimpleAction, Nothing), TaskAction)
            ac.Notes = "Left a message"
            Dim att As New TaskAttachment()
            att.Attachmentdisplayname = "Result"
            att.FileName = file
            ' Save places the file in the document store. The loaded FileName is then the store's
            ' name for it, which getDocument turns back into a readable path.
            t.Detail.Attachments.Add(att)
            TaskDBlayer.Save(t)
            Assert.True(t.ID > 0)

            LogIn(nurse, "TSK2")
            Dim inbox As Tasks = TaskDBlayer.GetInboxTasks()
            Dim mine As Task = inbox.Cast(Of Task)().Single(Function(x) x.ID = t.ID)
            Assert.Contains("TASKED", mine.PatientName)
            ' Action notes come back upper-cased.
            Assert.Equal("LEFT A MESSAGE", mine.TskActions(0).Notes)
            Assert.Equal(New Integer() {nurse}, mine.Detail.AssignedToUsers.ToArray())
            Dim stored As String = mine.Detail.Attachments(0).FileName
            Assert.Equal("Hb 120", System.IO.File.ReadAllText(HWSCommon.DocumentStoreManager.getDocument(stored)))
            Assert.Equal(Today.AddDays(-1), mine.DueDtTm.Date)

            ' CompleteTask moves DueDtTm on the object passed in and stores the Completed status,
            ' so a fresh load sees it and the inbox no longer lists the task.
            TaskDBlayer.CompleteTask(mine)
            Assert.Equal(Today.AddDays(2), mine.DueDtTm.Date)
            Dim done As Task = TaskDBlayer.GetByTaskID(t.ID)
            Assert.Equal(Task.TaskStatus.Completed, done.TskStatus)
            Assert.DoesNotContain(t.ID, TaskDBlayer.GetInboxTasks().Cast(Of Task)().Select(Function(x) x.ID))

            TaskDBlayer.Delete(done)
            Assert.Null(TaskDBlayer.GetByTaskID(t.ID))
            ' Deleting the task also removes its attachment file from the store.
            Assert.False(System.IO.File.Exists(Path.Combine(store, stored)))
        Finally
            mv_staff = Nothing
            System.IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub CompletingATaskCountsOneOccurrenceAndRemovingANoteCompletesNothing()
        Dim owner As Integer = AppointmentTests.NewStaff("TSK8")
        Try
            LogIn(owner, "TSK8")
            Dim t As Task = Task.GetTask(Task.Type.General, -1, -1)
            t.Subject = "Dress the wound"
            t.StartDtTm = Today
            t.IsActive = True
            Dim r As New TaskRecurrence()
            r.TskRecurrPattern = TaskRecurrence.TaskRecurrencePattern.Daily
            r.Daily = New Daily()
            r.Daily.EveryNDays = 1
            r.RecurrEndPat = TaskRecurrence.RecurrenceEndPattern.NoOfOccurences
            ' The recurrence ends after three occurrences, so each completion should lower the
            ' remaining count by one.
            r.Recurr_OriginalNoOfOccurences = 3
            t.SetRecurrence(r)
            CType(t.AddAction(TaskAction.Type.SimpleAction, Nothing), TaskAction).Notes = "Dressed"
            TaskDBlayer.Save(t)

            Dim loaded As Task = TaskDBlayer.GetByTaskID(t.ID)
            ' Removing the task's one action deletes only that note. The status and due date stay
            ' as they were.
            TaskDBlayer.Delete(loaded, loaded.TskActions(0))
            Assert.NotEqual(Task.TaskStatus.Completed, loaded.TskStatus)
            Assert.Equal(Today, loaded.DueDtTm.Date)

            TaskDBlayer.CompleteTask(loaded)
            TaskDBlayer.Save(loaded)
            ' CompleteTask followed by Save uses one occurrence: 3 becomes 2.
            Assert.Equal(2, TaskDBlayer.GetByTaskID(t.ID).GetRecurrence().RemainingOccurences)

            ' Ticking it completed through the status text also counts one occurrence.
            Dim ticked As Task = TaskDBlayer.GetByTaskID(t.ID)
            ticked.TskStatusStr = "Completed"
            ' Setting the status text on the reloaded task counts one more occurrence in memory, 2
            ' becoming 1, without any save.
            Assert.Equal(1, ticked.GetRecurrence().RemainingOccurences)
        Finally
            mv_staff = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub AGroupsTaskReachesItsMembersAsUnseenUntilSeenAndLeavesWhenArchived()
        Dim owner As Integer = AppointmentTests.NewStaff("TSK3")
        Dim member As Integer = AppointmentTests.NewStaff("TSK4")
        Dim outsider As Integer = AppointmentTests.NewStaff("TSK5")
        ' The group ID is derived from the member's staff ID, so each run's new staff member gets
        ' its own group.
        Dim grp As Integer = 7000 + member
        ' Group membership is inserted straight into USER_GROUP, so that the task can be assigned
        ' to a group.
        ExecuteSql("insert into USER_GROUP (USERGROUP_ID, STAFFID, GROUPID) values (" & grp & ", " & member & ", " & grp & ")")
        Try
            LogIn(owner, "TSK3")
            Dim t As Task = Task.GetTask(Task.Type.General, -1, -1)
            t.Subject = "Order vaccines"
            t.Detail.AssignedToGrps.Add(grp)
            TaskDBlayer.Save(t)

            LogIn(outsider, "TSK5")
            Assert.DoesNotContain(t.ID, TaskDBlayer.GetInboxTasks().Cast(Of Task)().Select(Function(x) x.ID))
            LogIn(member, "TSK4")
            ' The first count is the member's unseen tasks. SetSeen on the group's task lowers it
            ' by one.
            Dim before As Integer = TaskDBlayer.getTaskCount()(0)
            Dim mine As Task = TaskDBlayer.GetInboxTasks().Cast(Of Task)().Single(Function(x) x.ID = t.ID)
            TaskDBlayer.SetSeen(mine)
            Assert.Equal(before - 1, TaskDBlayer.getTaskCount()(0))

            ' An archived task leaves the member's inbox.
            TaskDBlayer.ArchiveTask(mine)
            Assert.DoesNotContain(t.ID, TaskDBlayer.GetInboxTasks().Cast(Of Task)().Select(Function(x) x.ID))
        Finally
            mv_staff = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub AWeekdayTaskAndAWeeklyTaskComeDueOnTheirNextDay()
        Dim owner As Integer = AppointmentTests.NewStaff("TSK6")
        ' This is this week's Monday, counted (DayOfWeek + 6) Mod 7 days back: a Sunday (0) goes
        ' back 6 days, and a Wednesday (3) goes back 2.
        Dim monday As Date = Today.AddDays(-((Today.DayOfWeek + 6) Mod 7))
        Try
            LogIn(owner, "TSK6")
            Dim weekday As Task = Task.GetTask(Task.Type.General, -1, -1)
            weekday.Subject = "Check the fridge"
            weekday.StartDtTm = monday.AddDays(-3)
            weekday.IsActive = True
            Dim r As New TaskRecurrence()
            r.TskRecurrPattern = TaskRecurrence.TaskRecurrencePattern.Daily
            r.Daily = New Daily()
            r.Daily.IsEveryWeekday = True
            weekday.SetRecurrence(r)
            TaskDBlayer.Save(weekday)
            Dim loaded As Task = TaskDBlayer.GetByTaskID(weekday.ID)
            ' The completion runs on its own background thread with a 60-second Join. A completion
            ' that never ends then fails the test instead of hanging the run.
            Dim completing As New Threading.Thread(Sub() TaskDBlayer.CompleteTask(loaded))
            completing.IsBackground = True
            completing.Start()
            Assert.True(completing.Join(60000), "completing an every-weekday task did not end")
            ' The task comes due on the next weekday after today: Friday +3 and Saturday +2, both
            ' landing on Monday, and every other day +1, so Sunday gives Monday.
            Assert.Equal(Today.AddDays(If(Today.DayOfWeek = DayOfWeek.Friday, 3, If(Today.DayOfWeek = DayOfWeek.Saturday, 2, 1))), loaded.DueDtTm.Date)

            ' A Wednesday task started on a Monday, and a Monday task due on a Thursday, next come due
            ' in the week after (the Monday one not on the Sunday before it).
            For Each c As Integer() In {New Integer() {DayOfWeek.Wednesday, 0, 9}, New Integer() {DayOfWeek.Monday, 3, 14}}
                ' Each case holds the weekday, the start offset from monday and the expected due
                ' offset. A Wednesday task started on Monday (0) falls due at monday + 9. A Monday
                ' task started on Thursday (3) falls due at monday + 14, not + 13.
                Dim weekly As Task = Task.GetTask(Task.Type.General, -1, -1)
                weekly.Subject = "Order the vaccines"
                weekly.StartDtTm = monday.AddDays(c(1))
                weekly.IsActive = True
                r = New TaskRecurrence()
                r.TskRecurrPattern = TaskRecurrence.TaskRecurrencePattern.Weekly
                r.Weekly = New Weekly()
                ' The DayOfWeek number is stored as is in DysOfWeek.
                r.Weekly.DysOfWeek = c(0)
                r.Weekly.RecurEveryNWeeks = 1
                weekly.SetRecurrence(r)
                TaskDBlayer.Save(weekly)
                loaded = TaskDBlayer.GetByTaskID(weekly.ID)
                TaskDBlayer.CompleteTask(loaded)
                Assert.Equal(monday.AddDays(c(2)), loaded.DueDtTm.Date)
            Next
        Finally
            mv_staff = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub AMedicareTaskMovedToAnotherTimeOfTheSameDayRunsAtTheNewTime()
        Dim owner As Integer = AppointmentTests.NewStaff("TSK9")
        Try
            LogIn(owner, "TSK9")
            Dim t As Task = Task.MedicareToTask(Today.AddHours(9))
            ' Moving the task to 14:00 on the same day shifts both its start and its due time.
            Task.SetMedicareTask(t, True, Today.AddHours(14))
            Assert.Equal(Today.AddHours(14), t.StartDtTm)
            Assert.Equal(Today.AddHours(14), t.DueDtTm)
        Finally
            mv_staff = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub AttachmentsDeletedAndAddedBesideAnUnchangedOneAreSaved()
        Dim owner As Integer = AppointmentTests.NewStaff("TSK7")
        HWSCommon.DocumentStoreManager.StorePath = Path.Combine(Path.GetTempPath(), "taskstore-" & Guid.NewGuid().ToString("N"))
        Dim file As String = Path.Combine(Path.GetTempPath(), "taskletter-" & Guid.NewGuid().ToString("N") & ".txt")
        System.IO.File.WriteAllText(file, "Dear doctor")
        Try
            LogIn(owner, "TSK7")
            Dim t As Task = Task.GetTask(Task.Type.General, -1, -1)
            t.Subject = "File the letters"
            t.Detail.Attachments.Add(New TaskAttachment() With {.Attachmentdisplayname = "FIRST", .FileName = file})
            t.Detail.Attachments.Add(New TaskAttachment() With {.Attachmentdisplayname = "SECOND", .FileName = file})
            TaskDBlayer.Save(t)
            t = TaskDBlayer.GetByTaskID(t.ID)
            ' The task is reloaded first, so SECOND is a stored attachment; marking it deleted
            ' removes it on the next save.
            t.Detail.Attachments.Cast(Of TaskAttachment)().Single(Function(x) x.Attachmentdisplayname = "SECOND").IsDeleted = True
            t.Detail.Attachments.Add(New TaskAttachment() With {.Taskid = t.ID, .Attachmentdisplayname = "THIRD", .FileName = file})
            ' FOURTH is new but already marked deleted, so it is never stored, while THIRD is
            ' added beside the unchanged FIRST.
            t.Detail.Attachments.Add(New TaskAttachment() With {.Taskid = t.ID, .Attachmentdisplayname = "FOURTH", .FileName = file, .IsDeleted = True})
            TaskDBlayer.Save(t)
            ' The names are sorted, so the order in which attachments come back does not matter.
            Assert.Equal(New String() {"FIRST", "THIRD"}, TaskAttachmentDBLayer.GetByTaskID(t.ID).Cast(Of TaskAttachment)().Select(Function(x) x.Attachmentdisplayname).OrderBy(Function(x) x).ToArray())
        Finally
            mv_staff = Nothing
            System.IO.File.Delete(file)
        End Try
    End Sub

End Class
