' Loads, saves, completes, archives and deletes task rows through pooled database handlers,
' building every SQL statement as text from DBFunction conversions. Readers return joined
' Task/Task_Action rows, and Make folds them into Task objects, one per run of equal task IDs. It
' takes each task's actions from the join and fetches its attachments and assignments with further
' queries. Write methods take an optional handler: without one they borrow a handler from
' DBPoolHandlerFactory, roll it back on failure and free it in Finally, so callers can chain
' several writes on one handler. The nested TaskActionDBLayer follows the same pattern for
' Task_Action rows, and saving a task drives it, the attachment layer and the assignment rows in
' turn.
Imports HWSCommon
Imports HWSCommon.ErrorHandler
Imports System.Web.Services
Imports GPC.Interfaces
Imports System.Collections.Generic

''' <summary>
''' All members are Shared and the class keeps no fields, so the only state crossing calls is the
''' task objects passed in and the mv_staff and CurrStaff values read while building queries.
''' </summary>
Public Class TaskDBlayer
    ''' <summary>
    ''' Returns the first Task built from the rows for this id, joined only to actions of type 1;
    ''' when no row matches, the function ends without a Return and yields Nothing.
    ''' </summary>
    Public Shared Function GetByTaskID(ByVal id As Integer) As Task
        Dim Hdlr As IDBHandler
        ' The action-type test sits in the ON clause rather than WHERE, so a task with no type-1
        ' action still yields one row with empty action columns instead of dropping out of the
        ' result.
        Dim Qry As String = String.Format("select * from Task left join Task_Action on task.id = task_action.TA_FKID  and task_action.TA_ACTIONTYPE = {0} where task.id = {1}", DBFunction.IntToDB(1), DBFunction.IntToDB(id))
        ' Ordering by task.id keeps a task's joined rows adjacent, which Make relies on because it
        ' starts a new Task whenever the ID column changes.
        Qry &= " order by task.id"
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim ReturnReader As IDataReader = Hdlr.executeQry(Qry)
            ' Passing True for readerhasActiondata makes Make read the Task_Action columns of each
            ' joined row into that task's action list.
            Dim Tsks As Tasks = Make(ReturnReader, True)
            If Tsks IsNot Nothing AndAlso Tsks.Count > 0 Then
                Return Tsks.Item(0)
            End If
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            ' Only the trace output keeps the underlying message; the exception thrown to callers
            ' carries fixed text, so the cause cannot be read from it.
            Trace.WriteLineIf(TraceBS.Enabled, "Class: TaskDBLayer Method: GetByTaskID(): " & ex.Message)
            Throw New Exception("Could not retrieve all ! (GetAll)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
    End Function

    ''' <summary>
    ''' Marks a task as seen by calling TASK_SEEN with True, the task ID, CurrStaff.ID and
    ''' CurrStaff.Key; it returns True whenever the command runs, and any failure surfaces as an
    ''' exception rather than False.
    ''' </summary>
    Public Shared Function SetSeen(ByVal Tsk As Task) As Boolean
        Dim Qry As String = "execute procedure TASK_SEEN({0}, {1}, {2}, {3})"
        ' The four values are positional and must follow the procedure's parameter order: flag,
        ' task ID, staff ID, staff key.
        Qry = String.Format(Qry, DBFunction.BoolToDB(True), DBFunction.IntToDB(Tsk.ID), DBFunction.IntToDB(CurrStaff.ID), DBFunction.StringToDB(CurrStaff.Key))
        Dim Hdlr As IDBHandler
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
            Hdlr.executeCmd(Qry)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: TaskDBLayer Method: SetSeen(): " & ex.Message)
            Throw New Exception("Could not retrieve all ! (SetSeen)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Completes an already built task with three separate loads (attachments, type-1 actions,
    ''' assignments), then marks it loaded and clean so the fetched values do not count as unsaved
    ''' edits.
    ''' </summary>
    Public Shared Function FillByTaskID(ByVal tsk As Task) As Boolean
        tsk.Detail.Attachments = TaskAttachmentDBLayer.GetByTaskID(tsk.ID)
        tsk.SetTskActions = GetActions(tsk)
        ' GetTaskAssignments returns at once if the task already has any group or user assignment,
        ' so filling the same task twice does not duplicate IDs.
        GetTaskAssignments(tsk)
        tsk.HasLoaded = True
        ' Cleared after all the assignments above so the task starts out clean relative to what
        ' was just read.
        tsk.IsDirty = False
        Return True
    End Function

    ''' <summary>
    ''' Delegates to the nested TaskActionDBLayer.GetByTaskID, which returns only actions whose
    ''' ta_actiontype is 1.
    ''' </summary>
    Public Shared Function GetActions(ByVal tsk As Task) As TaskActions
        Return TaskActionDBLayer.GetByTaskID(tsk.ID)
    End Function

    ''' <summary>
    ''' Builds a format string with two holes: {0} takes the select list (columns or an aggregate)
    ''' and {1} takes extra AND clauses, so a list query and a count query can share one filter.
    ''' </summary>
    Private Shared Function GetOwnerTasksQuery() As String
        Dim SQL As String
        SQL = "select {0} from Task left join Task_Action on task.id = task_action.ta_fkid "
        SQL &= " left join patient on task.TASK_PARAM1 = patient.patient_id "
        ' Category 6 is fixed here and in GetAdminOwnerTasksQuery and GetInboxTasksQuery alike.
        SQL &= " where task.TASKCATEGORY = " & DBFunction.IntToDB(6)
        ' {1} lands right after the archive test and before the ownership clause, so any text
        ' supplied for it must begin with AND to keep the SQL valid.
        SQL &= " and (task.IS_ARCHIVED is null or task.IS_ARCHIVED = '0') {1}"
        SQL &= " and ISDELETED = '0' "
        ' A task qualifies when mv_staff.ID owns it directly or when its TASK_GROUP_ID is one of
        ' the groups that user_group lists for that staff ID.
        SQL &= " and (OWNER_STAFFID = " & DBFunction.IntToDB(mv_staff.ID) & " or "
        SQL &= "        (Task.TASK_GROUP_ID is not null and Task.TASK_GROUP_ID in (select user_group.GROUPID from user_group where user_group.STAFFID = " & DBFunction.IntToDB(mv_staff.ID) & " ) "
        SQL &= "      ))"
        Return SQL
    End Function
    ''' <summary>
    ''' Returns non-archived, non-deleted category-6 tasks owned by or grouped to mv_staff, with
    ''' joined actions and patient names set; an empty Tasks when nothing matches.
    ''' </summary>
    Public Shared Function GetOwnerTasks() As Tasks
        Dim Hdlr As IDBHandler
        Dim col As New Tasks
        Dim SQL As String = GetOwnerTasksQuery()
        ' The patient columns are selected so that Make, called with hasPatientName True, can read
        ' PATIENT_FNAME, PATIENT_LNAME and PATIENT_MI; the empty second argument adds no filter.
        SQL = String.Format(SQL, " Task.*,Task_Action.*, patient.PATIENT_FNAME,patient.PATIENT_LNAME,patient.PATIENT_MI  ", "")
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim ReturnReader As IDataReader = Hdlr.executeQry(SQL)
            ' Make merges only consecutive rows that share an ID, so a task's actions end up on
            ' one object where the database returns that task's joined rows next to each other.
            col = Make(ReturnReader, True, , True)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: TaskDBLayer Method: GetOwnerTasks(): " & ex.Message)
            Throw New Exception("Could not retrieve all ! (GetOwnerTasks)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Same shape as GetOwnerTasksQuery without the ownership clause, so it matches every
    ''' non-archived, non-deleted category-6 task whatever its owner or group.
    ''' </summary>
    Private Shared Function GetAdminOwnerTasksQuery() As String
        Dim SQL As String
        SQL = "select {0} from Task left join Task_Action on task.id = task_action.ta_fkid "
        SQL &= " left join patient on task.TASK_PARAM1 = patient.patient_id "
        SQL &= " where task.TASKCATEGORY = " & DBFunction.IntToDB(6)
        SQL &= " and (task.IS_ARCHIVED is null or task.IS_ARCHIVED = '0') {1}"
        SQL &= " and ISDELETED = '0' "
        Return SQL
    End Function

    ''' <summary>
    ''' Staff-independent counterpart of GetOwnerTasks; results are built the same way, with patient
    ''' names and joined actions.
    ''' </summary>
    Public Shared Function GetAdminOwnerTasks() As Tasks
        Dim Hdlr As IDBHandler
        Dim col As New Tasks
        Dim SQL As String = GetAdminOwnerTasksQuery()
        SQL = String.Format(SQL, " Task.*,Task_Action.*, patient.PATIENT_FNAME,patient.PATIENT_LNAME,patient.PATIENT_MI  ", "")
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim ReturnReader As IDataReader = Hdlr.executeQry(SQL)
            col = Make(ReturnReader, True, , True)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: TaskDBLayer Method: GetOwnerTasks(): " & ex.Message)
            Throw New Exception("Could not retrieve all ! (GetOwnerTasks)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Returns a list whose first item is the number of distinct inbox tasks that someone other
    ''' than mv_staff last modified and that are not yet seen; HL7MessageProcessDBLayer.getTaskCount
    ''' then receives the same handler and list to add its own entries.
    ''' </summary>
    Public Shared Function getTaskCount() As List(Of Integer)
        Dim Hdlr As IDBHandler
        Dim taskCount As Integer
        Dim newTaskCount As New List(Of Integer)
        Dim AdditionalCriteria As String

        ' These criteria fill GetInboxTasksQuery's {1} hole, right after the ISCOMPLETE test,
        ' which is why the text opens with AND.
        AdditionalCriteria = " AND (LASTMODIFY_ISSEEN IS NULL OR LASTMODIFY_ISSEEN = '0')"
        ' With mv_staff.ID 12, a task last changed by staff 7 with LASTMODIFY_ISSEEN null counts;
        ' one last changed by 12 does not, nor does one with a null LASTMODIFY_STAFFID, since the
        ' <> test is not true for null.
        AdditionalCriteria &= " AND (LASTMODIFY_STAFFID <> " & DBFunction.IntToDB(mv_staff.ID) & ")"
        Try

            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim Qry As String = GetInboxTasksQuery()
            ' COUNT(DISTINCT(TASK.ID)) collapses the one-row-per-action join back to one per task,
            ' so a task with three actions still counts once.
            Qry = String.Format(Qry, "COUNT(DISTINCT(TASK.ID))", AdditionalCriteria)

            Dim ReturnReader As IDataReader = Hdlr.executeQry(Qry)
            ' Starts at 0 so the first list entry is 0 when the reader yields no row.
            taskCount = 0
            If ReturnReader.Read() Then
                taskCount = DBFunction.IntToDB(ReturnReader(0))
            End If
            newTaskCount.Add(taskCount)
            ' The reader is closed before the same handler is handed to HL7MessageProcessDBLayer
            ' for its own query.
            ReturnReader.Close()
            HL7MessageProcessDBLayer.getTaskCount(Hdlr, newTaskCount)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: TaskDBLayer Method: GetTaskCount " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests count! (TaskDBLayer:GetTaskCount)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
        Return newTaskCount
    End Function

    ''' <summary>
    ''' A task that is not completed or archived and has category 6 is in mv_staff's inbox if that
    ''' staff ID accepted it. It is also in the inbox if nobody accepted it and a task_assignment
    ''' row names the staff directly (USER_ISGROUP '0') or names a group the staff belongs to
    ''' (USER_ISGROUP '1').
    ''' </summary>
    Private Shared Function GetInboxTasksQuery() As String
        Dim SQL As String
        SQL = "select {0} from Task left join Task_Action on task.id = task_action.ta_fkid  "
        SQL &= " left join patient on task.TASK_PARAM1 = patient.patient_id "
        SQL &= " where task.TASKCATEGORY = " & DBFunction.IntToDB(6)
        ' {1} is placed here, before the archive test; text passed for it must begin with AND.
        SQL &= " and (task.ISCOMPLETE is null or task.ISCOMPLETE = '0') {1}"
        SQL &= " and (task.IS_ARCHIVED is null or task.IS_ARCHIVED = '0')"
        SQL &= " and "
        SQL &= " ("
        ' Once some staff member has accepted a task, only that staff member gets it from this
        ' query, whatever the assignment rows say.
        SQL &= "    (Task.ACCEPTEDSTAFFID = " & mv_staff.ID & ") or "
        SQL &= "    ("
        ' An ACCEPTEDSTAFFID of 0 is treated the same as null, meaning not yet accepted.
        SQL &= "        (Task.ACCEPTEDSTAFFID is NULL or Task.ACCEPTEDSTAFFID = 0) "
        SQL &= "        and "
        SQL &= "        task.ID in "
        SQL &= "        ( "
        SQL &= "            select task_assignment.TASKID from task_assignment where"
        SQL &= "            (task_assignment.USER_ISGROUP = '0' and task_assignment.USERID = " & mv_staff.ID & ")"
        SQL &= "            or "
        ' For group rows USERID holds a group ID; USER_ISGROUP tells which kind of ID the column
        ' carries, matching how Save writes assignment rows.
        SQL &= "            (task_assignment.USER_ISGROUP = '1' and task_assignment.USERID in "
        SQL &= "                (select user_group.GROUPID from user_group where user_group.STAFFID = " & mv_staff.ID & ")"
        SQL &= "            )"
        SQL &= "        )"
        SQL &= "    )"
        SQL &= " )"
        Return SQL
    End Function
    ''' <summary>
    ''' Loads the full inbox for mv_staff with joined actions and patient names; unlike
    ''' getTaskCount, no seen or last-modify filter applies because {1} is left empty.
    ''' </summary>
    Public Shared Function GetInboxTasks() As Tasks
        Dim Hdlr As IDBHandler
        Dim col As New Tasks
        Dim SQL As String = GetInboxTasksQuery()
        SQL = String.Format(SQL, " Task.*,Task_Action.*, patient.PATIENT_FNAME,patient.PATIENT_LNAME,patient.PATIENT_MI ", "")
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim ReturnReader As IDataReader = Hdlr.executeQry(SQL)
            col = Make(ReturnReader, True, , True)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: TaskDBLayer Method: GetInboxTasks(): " & ex.Message)
            Throw New Exception("Could not retrieve all ! (GetInboxTasks)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Returns tasks whose TASK_FKID is id and whose TASKCATEGORY equals the numeric value of type,
    ''' each with the actions the join admits.
    ''' </summary>
    Public Shared Function GetByFKIDAndType(ByVal id As Integer, ByVal type As Task.Type) As Tasks
        Dim Hdlr As IDBHandler
        Dim col As New Tasks
        ' Placeholder and argument order differ: {0} is id, {1} the category, {2} the action-type
        ' cap of 1. In the ON clause, the is-null test admits action rows with no type alongside
        ' those at or below 1; the LEFT JOIN still returns tasks with no actions at all.
        Dim SQL As String = String.Format("select * from Task left join Task_Action on task.id = task_action.ta_fkid and (task_action.TA_ACTIONTYPE <= {2} or task_action.TA_ACTIONTYPE is null) where task.TASK_FKID = {0} and task.TASKCATEGORY = {1} ", DBFunction.IntToDB(id), DBFunction.IntToDB(type), DBFunction.IntToDB(1))
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim ReturnReader As IDataReader = Hdlr.executeQry(SQL)
            col = Make(ReturnReader, True)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: TaskDBLayer Method: GetByID(): " & ex.Message)
            Throw New Exception("Could not retrieve all ! (GetAll)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
        Return col
    End Function

    ''' <summary>
    ''' Returns the first task with TASKCATEGORY 1 and TASKTYPE 2, or Nothing when none exists; only
    ''' Task columns are selected, so Make runs without action data.
    ''' </summary>
    Public Shared Function GetMedicareTask() As Task
        Dim Col As New Tasks
        ' The handler is taken before the Try, so a failure to obtain one propagates directly
        ' without reaching the rollback.
        Dim Hdlr As IDBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            Dim SQL As String
            SQL = String.Format("SELECT * FROM TASK WHERE TASK.TASKCATEGORY= {0} AND TASK.TASKTYPE = {1} ", DBFunction.IntToDB(1), DBFunction.IntToDB(2))
            Dim dr As IDataReader = Hdlr.executeQry(SQL)
            ' Make still calls TaskAttachmentDBLayer.GetByTaskID and GetTaskAssignments for each
            ' task found, so each result costs further queries.
            Col = Make(dr)
            If Col.Count > 0 Then
                Return Col.Item(0)
            End If
        Catch ex As Exception
            ' A failure rolls back the handler's transaction and rethrows the same exception
            ' object, so callers see the database error itself rather than the generic message the
            ' readers above use.
            Hdlr.rollbackTransaction()
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
    End Function
    ''' <summary>
    ''' Returns tasks that are neither deleted nor archived and whose DUEDATETM is at or before the
    ''' value TimeStampToDB gives for Now with time range 2.
    ''' </summary>
    Public Shared Function GetActiveTasks() As Tasks
        Dim Hdlr As IDBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
        Try
            Dim SQL As String
            ' IS_ARCHIVED is compared with false only, so a row whose IS_ARCHIVED is null does not
            ' match here, while the inbox and owner queries, which test is null or '0', would
            ' include it.
            SQL = String.Format("SELECT * FROM TASK WHERE TASK.ISDELETED = {0} AND TASK.IS_ARCHIVED = {1} AND DUEDATETM <= {2}", DBFunction.BoolToDB(False), DBFunction.BoolToDB(False), DBFunction.TimeStampToDB(Now, CType(2, DBFunction.TimeRange)))
            Dim dr As IDataReader = Hdlr.executeQry(SQL)
            Return Make(dr)
        Catch ex As Exception
            Hdlr.rollbackTransaction()
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
    End Function

    ''' <summary>
    ''' Removes a task through the task_delete procedure and then deletes each attachment file by
    ''' FileName through DocumentStoreManager; a Nothing task or an ID of 0 or less returns True
    ''' with no work.
    ''' </summary>
    Public Shared Function Delete(ByVal tsk As Task, Optional ByVal Hdlr As IDBHandler = Nothing) As Boolean
        If tsk Is Nothing OrElse tsk.ID <= 0 Then Return True
        Dim LocalHdlr As IDBHandler
        ' Ownership rule used by every writer here: a handler passed in belongs to the caller, who
        ' alone commits, rolls back and frees it; only a handler borrowed here is rolled back and
        ' freed here.
        If Hdlr Is Nothing Then
            LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
        Else
            LocalHdlr = Hdlr
        End If

        Try
            Dim Qry As String = String.Format("execute procedure task_delete({0})", DBFunction.IntToDB(tsk.ID))
            LocalHdlr.executeCmd(Qry)
            ' Files are removed only after the database command has run, so a failing delete
            ' leaves the stored documents in place; the file list comes from the in-memory task,
            ' not from the database.
            For Each Attachment As TaskAttachment In tsk.Detail.Attachments
                DocumentStoreManager.deleteDocument(Attachment.FileName)
            Next
        Catch ex As Exception
            If Hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
            Throw ex
        Finally
            If Hdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)
            End If

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Removes the action from the in-memory task first, then deletes its row and, when that call
    ''' reports True, stamps the task's last-modify fields on the same handler.
    ''' </summary>
    Public Shared Function Delete(ByVal t As Task, ByVal taskaction As TaskAction, Optional ByVal Hdlr As IDBHandler = Nothing) As Boolean
        t.RemoveAction(taskaction)
        ' TaskActionDBLayer.Delete also returns True for IDs of 0 or less without touching the
        ' database, so removing an unsaved action still leads to UpdateLastSeen.
        If TaskActionDBLayer.Delete(taskaction.ID, Hdlr) Then
            UpdateLastSeen(t, Hdlr)
        End If

    End Function

    ''' <summary>
    ''' Saves every task in order on one shared handler, so the per-task Save neither frees nor
    ''' rolls back; the first failure rolls back that handler and rethrows, and the remaining tasks
    ''' are not saved.
    ''' </summary>
    Public Shared Function Save(ByVal tsks As Tasks) As Boolean
        Dim Hdlr As IDBHandler
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
            For Each tsk As Task In tsks
                Save(tsk, Hdlr)
            Next
        Catch ex As Exception
            Hdlr.rollbackTransaction()
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try

        Return True
    End Function

    ''' <summary>
    '''     Save a Task
    '''     Save will create a new task (if not populated) in the
    '''     Task Table and its associated actions.
    ''' </summary>
    Public Shared Function Save(ByVal obj As Task, Optional ByVal hdlr As IDBHandler = Nothing) As Boolean
        Dim Qry As String
        Dim Rdr As IDataReader
        Dim LocalHdlr As IDBHandler
        Dim grpId As Integer
        Dim i As Integer
        If hdlr Is Nothing Then
            LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
        Else
            LocalHdlr = hdlr
        End If
        Try
            ' A new task is inserted unless it is a System-type task with subtype below 101; such
            ' a task goes to the update branch even when new. Example: TskType System, TskSubType
            ' 50, IsNew True takes the Else branch and TASK_UPDATE_ONCEONLY; with TskSubType 101
            ' it is inserted.
            If obj.IsNew AndAlso (obj.TskType <> Task.Type.System OrElse obj.TskSubType >= 101) Then
                ' The recurrence is flattened into the DBRecurrence fields first because the
                ' parameter list below reads those fields.
                obj.DBRecurrence.TaskRecurrenceToDB(obj.GetRecurrence())
                ' TASK_INSERT is selected from rather than executed so that it returns a row: the
                ' new ID in column 0 and the creation timestamp in column 1.
                Qry = "SELECT * from TASK_INSERT("
                ' Parameters are positional, so this order must match the procedure's signature; a
                ' new column has to go in at the same position here and in the update list below.
                Qry &= DBFunction.IntToDB(obj.TskType) & ","
                Qry &= DBFunction.BoolToDB(obj.IsPrivate) & ","
                Qry &= DBFunction.StringToDB(obj.CategoryName) & ","
                Qry &= DBFunction.StringToDB(obj.Subject) & ","
                Qry &= DBFunction.TimeStampToDB(obj.DueDtTm) & ","
                Qry &= DBFunction.TimeStampToDB(obj.StartDtTm) & ","
                Qry &= DBFunction.IntToDB(obj.TskPriority) & ","
                Qry &= DBFunction.BoolToDB(obj.IsReminder) & ","
                Qry &= DBFunction.TimeStampToDB(obj.ReminderDtTime) & ","
                Qry &= DBFunction.IntToDB(obj.OwnerStaffID) & ","
                Qry &= DBFunction.StringToDB(obj.OwnerStaffCode) & ","
                Qry &= DBFunction.IntToDB(obj.TskSubType) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.RECURR_ENDPAT) & ","
                Qry &= DBFunction.DateToDB(obj.DBRecurrence.RECURR_STARTDT) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.RECURR_PAT) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.TASK_PAT_PAT_VAL1) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.TASK_PAT_PAT_VAL2) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.TASK_PAT_PAT_VAL3) & ","
                Qry &= DBFunction.BoolToDB(obj.IsActive) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.RECURR_FINISHED_OCCURENCES) & ","
                Qry &= DBFunction.DateToDB(obj.DBRecurrence.RECURR_ENDDT) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.RECURR_ORIGINAL_OCCURENCES) & ","
                Qry &= DBFunction.IntToDB(obj.TskStatus) & ","
                Qry &= DBFunction.TimeStampToDB(obj.LastRunDtTime) & ","
                Qry &= DBFunction.BoolToDB(obj.IsDeleted) & ","
                Qry &= DBFunction.IntToDB(obj.FKID) & ","
                Qry &= DBFunction.IntToDB(obj.TskParam1) & ","
                Qry &= DBFunction.StringToDB(obj.TskParam2) & ","
                Qry &= DBFunction.StringToDB(obj.LastErrMsg) & ","
                Qry &= DBFunction.BoolToDB(obj.IsSystem) & ","
                Qry &= DBFunction.BoolToDB(obj.IsCompleted) & ","
                Qry &= DBFunction.StringToDB(obj.Notes) & ","
                ' A literal null fills one parameter slot between Notes and AcceptedByStaffID in
                ' both the insert and the update lists.
                Qry &= " null ,"
                Qry &= DBFunction.IntToDB(obj.AcceptedByStaffID) & ","
                Qry &= DBFunction.StringToDB(obj.AcceptedByStaffCode) & ","
                Qry &= DBFunction.TimeStampToDB(obj.AcceptedDt) & ","
                Qry &= DBFunction.BoolToDB(obj.IsArchived) & ","
                Qry &= DBFunction.IntToDB(obj.LastModifyStaffID) & ","
                Qry &= DBFunction.StringToDB(obj.LastModifyStaffCode) & ","
                Qry &= DBFunction.TimeStampToDB(obj.LastModifyDtTime) & ","
                Qry &= DBFunction.BoolToDB(obj.LastModifyIsSeen) & ","
                Qry &= DBFunction.IntToDB(obj.GroupID) & ","
                Qry &= DBFunction.StringToDB(obj.OwnerType)
                Qry &= ")"
                Rdr = LocalHdlr.executeQry(Qry)
                ' If the procedure returns no row, the task keeps its previous ID, and the
                ' assignment rows below are keyed by that ID.
                If Rdr.Read Then
                    ' The ID is set before assignments are written so the TASK_ASSIGNMENT rows
                    ' below can use it.
                    obj.ID = DBFunction.DBToInt(Rdr.Item(0).ToString())
                    obj.CreateDtTm = DBFunction.DBToTimeStamp(Rdr.Item(1))
                    Rdr.Close()
                End If
            Else
                obj.DBRecurrence.TaskRecurrenceToDB(obj.GetRecurrence())
                ' The update procedure is chosen by the same type and subtype test as the insert
                ' branch above.
                If obj.TskType <> Task.Type.System OrElse obj.TskSubType >= 101 Then
                    Qry = "EXECUTE PROCEDURE TASK_UPDATE("
                Else
                    Qry = "EXECUTE PROCEDURE TASK_UPDATE_ONCEONLY ("
                End If

                ' A task with no acceptance and exactly one action is accepted by mv_staff during
                ' this save, dated Now.
                If Not obj.HasAccepted AndAlso obj.TskActions.Count = 1 Then
                    obj.AcceptedByStaffCode = mv_staff.Key
                    obj.AcceptedByStaffID = mv_staff.ID
                    obj.AcceptedDt = Now
                End If
                ' SetLastModify runs after acceptance is set and before the parameters are read,
                ' so the refreshed LASTMODIFY values are the ones sent; the insert branch skips it
                ' and sends whatever the task already holds.
                Task.SetLastModify(obj)
                ' The update list mirrors the insert list with the task ID placed first.
                Qry &= DBFunction.IntToDB(obj.ID) & ","
                Qry &= DBFunction.IntToDB(obj.TskType) & ","
                Qry &= DBFunction.BoolToDB(obj.IsPrivate) & ","
                Qry &= DBFunction.StringToDB(obj.CategoryName) & ","
                Qry &= DBFunction.StringToDB(obj.Subject) & ","
                Qry &= DBFunction.TimeStampToDB(obj.DueDtTm) & ","
                Qry &= DBFunction.TimeStampToDB(obj.StartDtTm) & ","
                Qry &= DBFunction.IntToDB(obj.TskPriority) & ","
                Qry &= DBFunction.BoolToDB(obj.IsReminder) & ","
                Qry &= DBFunction.TimeStampToDB(obj.ReminderDtTime) & ","
                Qry &= DBFunction.IntToDB(obj.OwnerStaffID) & ","
                Qry &= DBFunction.StringToDB(obj.OwnerStaffCode) & ","
                Qry &= DBFunction.IntToDB(obj.TskSubType) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.RECURR_ENDPAT) & ","
                Qry &= DBFunction.DateToDB(obj.DBRecurrence.RECURR_STARTDT) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.RECURR_PAT) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.TASK_PAT_PAT_VAL1) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.TASK_PAT_PAT_VAL2) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.TASK_PAT_PAT_VAL3) & ","
                Qry &= DBFunction.BoolToDB(obj.IsActive) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.RECURR_FINISHED_OCCURENCES) & ","
                Qry &= DBFunction.DateToDB(obj.DBRecurrence.RECURR_ENDDT) & ","
                Qry &= DBFunction.IntToDB(obj.DBRecurrence.RECURR_ORIGINAL_OCCURENCES) & ","
                Qry &= DBFunction.IntToDB(obj.TskStatus) & ","
                Qry &= DBFunction.TimeStampToDB(obj.LastRunDtTime) & ","
                Qry &= DBFunction.BoolToDB(obj.IsDeleted) & ","
                Qry &= DBFunction.IntToDB(obj.FKID) & ","
                Qry &= DBFunction.IntToDB(obj.TskParam1) & ","
                Qry &= DBFunction.StringToDB(obj.TskParam2) & ","
                Qry &= DBFunction.StringToDB(obj.LastErrMsg) & ","
                Qry &= DBFunction.BoolToDB(obj.IsSystem) & ","
                Qry &= DBFunction.BoolToDB(obj.IsCompleted) & ","
                Qry &= DBFunction.StringToDB(obj.Notes) & ","
                Qry &= " null ,"
                Qry &= DBFunction.IntToDB(obj.AcceptedByStaffID) & ","
                Qry &= DBFunction.StringToDB(obj.AcceptedByStaffCode) & ","
                Qry &= DBFunction.TimeStampToDB(obj.AcceptedDt) & ","
                Qry &= DBFunction.BoolToDB(obj.IsArchived) & ","
                Qry &= DBFunction.IntToDB(obj.LastModifyStaffID) & ","
                Qry &= DBFunction.StringToDB(obj.LastModifyStaffCode) & ","
                Qry &= DBFunction.TimeStampToDB(obj.LastModifyDtTime) & ","
                Qry &= DBFunction.BoolToDB(obj.LastModifyIsSeen) & ","
                Qry &= DBFunction.IntToDB(obj.GroupID) & ","
                Qry &= DBFunction.StringToDB(obj.OwnerType)
                Qry &= ")"
                LocalHdlr.executeCmd(Qry)
                System.Console.WriteLine(Qry)
            End If
            ' Actions are saved on the same handler as the task so a caller's transaction covers
            ' both; TaskActionDBLayer.Save also removes actions flagged deleted from the
            ' collection.
            TaskActionDBLayer.Save(obj.GetTskActions, LocalHdlr)
            ' Attachments are written only when their collection reports changes.
            If obj.Detail.Attachments.IsDirty Then
                TaskAttachmentDBLayer.Save(obj.Detail.Attachments, LocalHdlr)
            End If
            ' Assignments are replaced wholesale: every existing TASK_ASSIGNMENT row for the task
            ' is deleted and one row per group and per user is inserted, so an empty or Nothing
            ' list leaves the task with none of that kind.
            Qry = "DELETE FROM TASK_ASSIGNMENT WHERE TASKID = " & DBFunction.IntToDB(obj.ID)
            LocalHdlr.executeCmd(Qry)
            System.Console.WriteLine(Qry)
            Qry = ""
            If obj.Detail.AssignedToGrps IsNot Nothing Then
                ' For example, groups 3 and 8 with user 12 produce three inserts: (ID, 3, True),
                ' (ID, 8, True) and (ID, 12, False).
                For i = 0 To obj.Detail.AssignedToGrps.Count - 1
                    grpId = obj.Detail.AssignedToGrps.Item(i)
                    Qry = "EXECUTE PROCEDURE TASK_ASSIGNMENT_INS("
                    Qry &= DBFunction.IntToDB(obj.ID) & ","
                    Qry &= DBFunction.IntToDB(grpId) & ","
                    Qry &= DBFunction.BoolToDB(True)
                    Qry &= ")"
                    LocalHdlr.executeCmd(Qry)
                    System.Console.WriteLine(Qry)
                Next
            End If
            If obj.Detail.AssignedToUsers IsNot Nothing Then
                For i = 0 To obj.Detail.AssignedToUsers.Count - 1
                    ' grpId is reused here for user IDs; the third argument False marks the row as
                    ' a user assignment.
                    grpId = obj.Detail.AssignedToUsers.Item(i)
                    Qry = "EXECUTE PROCEDURE TASK_ASSIGNMENT_INS("
                    Qry &= DBFunction.IntToDB(obj.ID) & ","
                    Qry &= DBFunction.IntToDB(grpId) & ","
                    Qry &= DBFunction.BoolToDB(False)
                    Qry &= ")"
                    LocalHdlr.executeCmd(Qry)
                    System.Console.WriteLine(Qry)
                Next
            End If
            ' IsDirty is cleared only after every step has succeeded; an exception leaves it as it
            ' was.
            obj.IsDirty = False
            Return True
        Catch ex As Exception
            If hdlr Is Nothing Then
                LocalHdlr.rollbackTransaction()
            End If
            Throw ex
        Finally
            If hdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Folds a reader into Tasks by watching the ID column: each new ID finishes the previous task
    ''' (actions, attachments, assignments, flags) and starts another from SetTaskData, while a
    ''' repeated ID only adds its joined action. A later reappearance of an earlier ID, after a
    ''' different one, starts a second Task object.
    ''' </summary>
    Public Shared Function Make(ByVal r As IDataReader, Optional ByVal readerhasActiondata As Boolean = False, Optional ByVal etsk As Task = Nothing, Optional ByVal hasPatientName As Boolean = False) As Tasks
        Dim col As New Tasks
        Dim Id As Integer
        ' With etsk supplied, the loop starts as if that task were already current: rows with its
        ' ID add actions to it, and it is finished and added to the result like any other task,
        ' even when the reader is empty.
        Dim tsk As Task = etsk
        Dim atts As New TaskAttachments
        Dim tskaction As TaskAction
        Dim tskActions As New TaskActions
        While r.Read
            ' An exception on a row is caught and ignored, and the loop moves on to the next row.
            Try
                Id = DBFunction.DBToInt(r.Item("ID"))
                If tsk Is Nothing OrElse tsk.ID <> Id Then
                    If tsk IsNot Nothing AndAlso tsk.ID <> Id Then
                        ' Attachments come from a separate query for each task as it is finished,
                        ' and GetTaskAssignments may run another, so N tasks cost up to 2N extra
                        ' queries.
                        atts = TaskAttachmentDBLayer.GetByTaskID(tsk.ID)
                        tsk.SetTskActions = tskActions
                        tsk.Detail.Attachments = atts
                        GetTaskAssignments(tsk)
                        tsk.HasLoaded = True
                        tsk.IsDirty = False
                        col.Add(tsk)
                        ' Resetting tsk, atts and tskActions keeps the next task from inheriting
                        ' the previous task's collections.
                        tsk = Nothing
                        atts = New TaskAttachments
                        tskActions = New TaskActions
                    End If
                    tsk = SetTaskData(r)
                    If hasPatientName Then
                        tsk.SetPatientFirstName(DBFunction.DBtoString(r.Item("PATIENT_FNAME")))
                        tsk.SetPatientLastName(DBFunction.DBtoString(r.Item("PATIENT_LNAME")))
                        tsk.SetPatientMiddleName(DBFunction.DBtoString(r.Item("PATIENT_MI")))
                    End If

                    If readerhasActiondata = True Then
                        ' The first row of a task can carry an action too; only actions with an ID
                        ' above 0 are kept, so rows whose action columns give no positive ID add
                        ' nothing.
                        tskaction = TaskActionDBLayer.GetTaskAction(r)
                        If tskaction IsNot Nothing AndAlso tskaction.ID > 0 Then tskActions.Add(tskaction)
                    End If
                ElseIf tsk IsNot Nothing AndAlso tsk.ID = Id Then
                    If readerhasActiondata = True Then
                        tskaction = TaskActionDBLayer.GetTaskAction(r)
                        If tskaction IsNot Nothing AndAlso tskaction.ID > 0 Then tskActions.Add(tskaction)
                    End If
                End If
            Catch ex As Exception
            End Try
        End While
        ' The last task is finished after the loop because no further change of ID triggers it
        ' inside the loop.
        If tsk IsNot Nothing Then
            atts = TaskAttachmentDBLayer.GetByTaskID(tsk.ID)
            tsk.SetTskActions = tskActions
            tsk.Detail.Attachments = atts
            GetTaskAssignments(tsk)
            tsk.IsDirty = False
            col.Add(tsk)
            tsk = Nothing
            atts = Nothing
            tskActions = New TaskActions
        End If
        Return col
    End Function
    ''' <summary>
    ''' Copies one row's Task columns onto t, or onto a task from Task.GetTask when t is Nothing;
    ''' all changes sit between BeginEdit and EndEdit and the task ends clean.
    ''' </summary>
    Public Shared Function SetTaskData(ByVal r As IDataReader, Optional ByVal t As Task = Nothing) As Task
        Dim duedate As DateTime
        Dim LastRunDtTime As DateTime
        Dim Tsk As Task
        Tsk = t
        If Tsk Is Nothing Then
            ' Task.GetTask receives the TASKCATEGORY column with -1 for both other arguments; the
            ' TASKTYPE column is read into TskSubType below.
            Tsk = Task.GetTask(DBFunction.DBToInt(r.Item("TASKCATEGORY")), -1, -1)
        End If
        Tsk.BeginEdit()
        Tsk.ID = DBFunction.DBToInt(r.Item("ID"))
        Tsk.IsPrivate = DBFunction.DBToBool(r.Item("ISPRIVATE"))
        Tsk.CategoryName = DBFunction.DBtoString(r.Item("CATEGORYNAME"))
        Tsk.Subject = DBFunction.DBtoString(r.Item("SUBJECT"))
        ' Due date and last-run time are kept in locals and applied together through SetDatesFrmDB
        ' near the end instead of being set one at a time.
        duedate = DBFunction.DBToTimeStamp(r.Item("DUEDATETM"))
        Tsk.StartDtTm = DBFunction.DBToTimeStamp(r.Item("STARTDTTM"))
        Tsk.TskPriority = DBFunction.DBToInt(r.Item("PRIORITY"))
        Tsk.IsReminder = DBFunction.DBToBool(r.Item("ISREMINDER"))
        Tsk.ReminderDtTime = DBFunction.DBToTimeStamp(r.Item("REMINDERDTTIME"))
        Tsk.OwnerStaffID = DBFunction.DBToInt(r.Item("OWNER_STAFFID"))
        Tsk.LastModifyStaffID = DBFunction.DBToInt(r.Item("LASTMODIFY_STAFFID"))
        Tsk.LastModifyStaffCode = DBFunction.DBtoString(r.Item("LASTMODIFY_STAFFCODE"))
        Tsk.LastModifyDtTime = DBFunction.DBToTimeStamp(r.Item("LASTMODIFY_DATETIME"))
        Tsk.LastModifyIsSeen = DBFunction.DBToBool(r.Item("LASTMODIFY_ISSEEN"))
        Tsk.OwnerStaffCode = DBFunction.DBtoString(r.Item("OWNER_STAFFCODE"))
        Tsk.TskSubType = DBFunction.DBToInt(r.Item("TASKTYPE"))
        Tsk.DBRecurrence.RECURR_ENDPAT = DBFunction.DBToInt(r.Item("RECURR_ENDPAT"))
        Tsk.DBRecurrence.RECURR_STARTDT = DBFunction.DBToDate(r.Item("RECURR_STARTDT"))
        Tsk.DBRecurrence.RECURR_PAT = DBFunction.DBToInt(r.Item("RECURR_PAT"))
        Tsk.DBRecurrence.TASK_PAT_PAT_VAL1 = DBFunction.DBToInt(r.Item("TASK_PAT_PAT_VAL1"))
        Tsk.DBRecurrence.TASK_PAT_PAT_VAL2 = DBFunction.DBToInt(r.Item("TASK_PAT_PAT_VAL2"))
        Tsk.DBRecurrence.TASK_PAT_PAT_VAL3 = DBFunction.DBToInt(r.Item("TASK_PAT_PAT_VAL3"))
        Tsk.DBRecurrence.RECURR_FINISHED_OCCURENCES = DBFunction.DBToInt(r.Item("RECURR_FINISHED_OCCURENCES"))
        Tsk.DBRecurrence.RECURR_ENDDT = DBFunction.DBToDate(r.Item("RECURR_ENDDT"))
        Tsk.DBRecurrence.RECURR_ORIGINAL_OCCURENCES = DBFunction.DBToInt(r.Item("RECURR_ORIGINAL_OCCURENCES"))
        ' Status is applied through SetTskStatus, not through the TskStatus property that Save
        ' reads.
        Tsk.SetTskStatus = DBFunction.DBToInt(r.Item("TASKSTATUS"))
        LastRunDtTime = DBFunction.DBToTimeStamp(r.Item("LASTRUNDTTIME"))
        Tsk.IsDeleted = DBFunction.DBToBool(r.Item("ISDELETED"))
        Tsk.FKID = DBFunction.DBToInt(r.Item("TASK_FKID"))
        Tsk.TskParam1 = DBFunction.DBToInt(r.Item("TASK_PARAM1"))
        Tsk.TskParam2 = DBFunction.DBtoString(r.Item("TASK_PARAM2"))
        Tsk.LastErrMsg = DBFunction.DBtoString(r.Item("LASTRUNERRMSG"))
        ' The recurrence is rebuilt only after every DBRecurrence field above has been filled;
        ' moving this line earlier would build it from partial values.
        Tsk.SetRecurrence(Tsk.DBRecurrence.DBToTaskRecurrence)
        ' Extension stuff
        Tsk.IsActive = DBFunction.DBToBool(r.Item("isactive"))
        Tsk.IsSystem = DBFunction.DBToBool(r.Item("issystem"))
        Tsk.Notes = DBFunction.DBtoString(r.Item("NOTES"))
        Tsk.CreateDtTm = DBFunction.DBToTimeStamp(r.Item("createdttime"))
        Tsk.AcceptedByStaffCode = DBFunction.DBtoString(r.Item("acceptedStaffCode"))
        Tsk.AcceptedByStaffID = DBFunction.DBToInt(r.Item("acceptedStaffID"))
        Tsk.AcceptedDt = DBFunction.DBToTimeStamp(r.Item("accepteddttime"))
        Tsk.IsArchived = DBFunction.DBToBool(r.Item("IS_ARCHIVED"))
        Tsk.SetDatesFrmDB(LastRunDtTime, duedate)
        Tsk.GroupID = DBFunction.DBToInt(r.Item("TASK_GROUP_ID"))
        Tsk.OwnerType = DBFunction.DBtoString(r.Item("TASK_OWNER_TYPE"))
        Tsk.IsDirty = False
        Tsk.EndEdit()

        Return Tsk

    End Function


    ''' <summary>
    ''' Reads TASK_ASSIGNMENT rows into the task's group and user lists according to USER_ISGROUP;
    ''' if either list already has an entry it returns True without reading, so rows are never
    ''' merged into existing in-memory assignments.
    ''' </summary>
    Public Shared Function GetTaskAssignments(ByVal obj As Task) As Boolean
        Dim Hdlr As IDBHandler
        Dim UserId As Integer
        Dim IsGrp As Boolean
        Dim Qry As String

        If obj.Detail.AssignedToGrps.Count > 0 Then Return True
        If obj.Detail.AssignedToUsers.Count > 0 Then Return True

        ' Ordering by USER_ISGROUP only groups the rows; each row is routed by its own flag.
        Qry = String.Format("select USERID, USER_ISGROUP from TASK_ASSIGNMENT where TASKID = {0} order by USER_ISGROUP", DBFunction.IntToDB(obj.ID))
        Try
            Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim ReturnReader As IDataReader = Hdlr.executeQry(Qry)
            While ReturnReader.Read

                ' USERID carries a group ID when USER_ISGROUP is true, matching how Save writes
                ' these rows.
                UserId = DBFunction.DBToInt(ReturnReader.Item("USERID"))
                IsGrp = DBFunction.DBToBool(ReturnReader.Item("USER_ISGROUP"))
                If IsGrp Then
                    obj.Detail.AssignedToGrps.Add(UserId)
                Else
                    obj.Detail.AssignedToUsers.Add(UserId)
                End If
            End While

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: TaskDBLayer Method: GetByID(): " & ex.Message)
            Throw New Exception("Could not retrieve all ! (GetAll)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Completes each task on one handler; an empty or Nothing collection returns True without
    ''' taking a handler. The first failure stops the loop and, for a borrowed handler, rolls back
    ''' all completions made in this call.
    ''' </summary>
    Public Shared Function CompleteTask(ByVal t As Tasks, Optional ByVal Hdlr As IDBHandler = Nothing) As Boolean
        ' No need for lock or transaction
        If t Is Nothing OrElse t.Count <= 0 Then Return True

        Dim LocalHdlr As IDBHandler
        If Hdlr Is Nothing Then
            LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
        Else
            LocalHdlr = Hdlr
        End If

        Try
            For Each tsk As Task In t
                CompleteTask(tsk, LocalHdlr)
            Next

        Catch ex As Exception
            If Hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
            Throw ex
        Finally
            If Hdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)

            End If

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sets IS_ARCHIVED to true in the database and then on the object, so the object flag changes
    ''' only after the update runs; archived tasks drop out of the owner, admin and inbox queries,
    ''' which keep only null or '0'.
    ''' </summary>
    Public Shared Function ArchiveTask(ByVal tsk As Task, Optional ByVal Hdlr As IDBHandler = Nothing) As Boolean
        ' No need for lock or transaction
        If tsk Is Nothing OrElse tsk.ID <= 0 Then Return True

        Dim LocalHdlr As IDBHandler
        If Hdlr Is Nothing Then
            LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
        Else
            LocalHdlr = Hdlr
        End If

        Try
            Dim Qry As String = String.Format("update task SET IS_ARCHIVED = {0}    where ID = {1}", DBFunction.BoolToDB(True), DBFunction.IntToDB(tsk.ID))
            LocalHdlr.executeCmd(Qry)
            tsk.IsArchived = True
        Catch ex As Exception
            If Hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
            Throw ex
        Finally
            If Hdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)

            End If

        End Try
        Return True

    End Function

    ''' <summary>
    ''' Reverses ArchiveTask by writing false rather than null; the listing queries treat the two
    ''' alike, and GetActiveTasks's equality test also matches false.
    ''' </summary>
    Public Shared Function UnArchiveTask(ByVal tsk As Task, Optional ByVal Hdlr As IDBHandler = Nothing) As Boolean
        ' No need for lock or transaction
        If tsk Is Nothing OrElse tsk.ID <= 0 Then Return True

        Dim LocalHdlr As IDBHandler
        If Hdlr Is Nothing Then
            LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
        Else
            LocalHdlr = Hdlr
        End If

        Try
            Dim Qry As String = String.Format("update task SET IS_ARCHIVED = {0} where ID = {1}", DBFunction.BoolToDB(False), DBFunction.IntToDB(tsk.ID))
            LocalHdlr.executeCmd(Qry)
            tsk.IsArchived = False
        Catch ex As Exception
            If Hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
            Throw ex
        Finally
            If Hdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)

            End If

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Refreshes the task's last-modify values with Task.SetLastModify and writes only those
    ''' columns, leaving the rest of the row untouched; a Nothing task or an ID of 0 or less returns
    ''' True with no database work.
    ''' </summary>
    Public Shared Function UpdateLastSeen(ByVal tsk As Task, Optional ByVal Hdlr As IDBHandler = Nothing) As Boolean
        ' No need for lock or transaction
        If tsk Is Nothing OrElse tsk.ID <= 0 Then Return True

        Dim LocalHdlr As IDBHandler
        If Hdlr Is Nothing Then
            LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
        Else
            LocalHdlr = Hdlr
        End If

        Try
            ' The four LASTMODIFY fields are written as they stand on the task after
            ' SetLastModify.
            Task.SetLastModify(tsk)
            Dim Qry As String = "update task set  LASTMODIFY_STAFFID = {0}, LASTMODIFY_STAFFCODE = {1}, LASTMODIFY_DATETIME= {2}, LASTMODIFY_ISSEEN = {3} WHERE TASK.ID= {4} "
            Qry = String.Format(Qry, _
            DBFunction.IntToDB(tsk.LastModifyStaffID), _
            DBFunction.StringToDB(tsk.LastModifyStaffCode), _
            DBFunction.TimeStampToDB(tsk.LastModifyDtTime), _
            DBFunction.BoolToDB(tsk.LastModifyIsSeen), _
            DBFunction.IntToDB(tsk.ID))
            LocalHdlr.executeCmd(Qry)
        Catch ex As Exception
            If Hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
            Throw ex
        Finally
            If Hdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)
            End If
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Marks the object complete first, then writes TASKSTATUS 4 and ISCOMPLETE '1', then stamps
    ''' last-modify on the same handler, so a borrowed handler's rollback covers both updates; if
    ''' the update throws, the in-memory task stays marked complete.
    ''' </summary>
    Public Shared Function CompleteTask(ByVal tsk As Task, Optional ByVal Hdlr As IDBHandler = Nothing) As Boolean
        ' No need for lock or transaction
        If tsk Is Nothing OrElse tsk.ID <= 0 Then Return True

        Dim LocalHdlr As IDBHandler
        If Hdlr Is Nothing Then
            LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
        Else
            LocalHdlr = Hdlr
        End If

        Try
            tsk.SetTaskAsComplete()
            ' ISCOMPLETE '1' removes the task from GetInboxTasksQuery results, which keep only
            ' null or '0'.
            Dim Qry As String = String.Format("update task set TASKSTATUS = {0},   ISCOMPLETE = '1' where ID = {1}", DBFunction.IntToDB(4), DBFunction.IntToDB(tsk.ID))
            LocalHdlr.executeCmd(Qry)
            UpdateLastSeen(tsk, LocalHdlr)
        Catch ex As Exception
            If Hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
            Throw ex
        Finally
            If Hdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)
            End If
        End Try
        Return True
    End Function
#Region "Taskaction functions:"
    ''' <summary>
    ''' Private nested helper reachable only from TaskDBlayer; its Make and GetTaskAction read
    ''' Task_Action columns by name, which lets the outer Make reuse GetTaskAction on joined Task
    ''' rows.
    ''' </summary>
    Private Class TaskActionDBLayer
        ''' <summary>
        ''' Reads every row of table TaskAction into a TaskActions collection, or an empty one when
        ''' there are none.
        ''' </summary>
        Public Shared Function GetAll() As TaskActions
            Dim Hdlr As IDBHandler
            Dim col As New TaskActions
            Dim SQL As String = "select * from TaskAction"
            Try
                Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
                Dim ReturnReader As IDataReader = Hdlr.executeQry(SQL)
                col = Make(ReturnReader)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
                Trace.WriteLineIf(TraceBS.Enabled, "Class: Task_ActionDBLayer Method: GetAll(): " & ex.Message)
                Throw New Exception("Could not retrieve all ! (GetAll)")
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            End Try
            Return col
        End Function

        ''' <summary>
        ''' Deletes one Task_Action row by TA_ID; an ID of 0 or less returns True without a query,
        ''' which lets unsaved actions pass through deletion.
        ''' </summary>
        Public Shared Function Delete(ByVal taskactionid As Integer, Optional ByVal Hdlr As IDBHandler = Nothing) As Boolean
            ' No need for lock or transaction
            If taskactionid <= 0 Then Return True

            Dim LocalHdlr As IDBHandler
            If Hdlr Is Nothing Then
                LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler
            Else
                LocalHdlr = Hdlr
            End If

            Try
                Dim Qry As String = "DELETE FROM TASK_ACTION WHERE TASK_ACTION.TA_ID = " & DBFunction.IntToDB(taskactionid)
                LocalHdlr.executeCmd(Qry)

            Catch ex As Exception
                If Hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
                Throw ex
            Finally
                If Hdlr Is Nothing Then
                    DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)

                End If

            End Try
            Return True
        End Function
        ''' <summary>
        ''' The filtered column, ta_actiontype, is the one GetTaskAction loads into ActionOwnedBy;
        ''' ActionType comes from ta_actiontypechild.
        ''' </summary>
        Public Shared Function GetByTaskID(ByVal ID As Integer) As TaskActions
            Dim Hdlr As IDBHandler
            Dim col As New TaskActions
            Dim SQL As String = String.Format("select * from Task_Action where TA_FKID = {0} and TA_ACTIONTYPE = {1}", DBFunction.IntToDB(ID), DBFunction.IntToDB(1))
            Try
                Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
                Dim ReturnReader As IDataReader = Hdlr.executeQry(SQL)
                col = Make(ReturnReader)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
                Trace.WriteLineIf(TraceBS.Enabled, "Class: Task_ActionDBLayer Method: GetByID(): " & ex.Message)
                Throw New Exception("Could not retrieve all ! (GetAll)")
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            End Try
            Return col
        End Function

        ''' <summary>
        ''' Filters ta_actiontype by the numeric value of a Task.Type and returns an empty
        ''' collection when nothing matches.
        ''' </summary>
        Public Shared Function GetByFKIDAndType1(ByVal id As Integer, ByVal type As Task.Type) As TaskActions
            Dim Hdlr As IDBHandler
            Dim col As New TaskActions
            Dim SQL As String = String.Format("select * from Task_Action where TA_FKID = {0} and TA_ACTIONTYPE = {1}", DBFunction.IntToDB(id), DBFunction.IntToDB(type))
            Try
                Hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
                Dim ReturnReader As IDataReader = Hdlr.executeQry(SQL)
                col = Make(ReturnReader)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
                Trace.WriteLineIf(TraceBS.Enabled, "Class: Task_ActionDBLayer Method: GetByID(): " & ex.Message)
                Throw New Exception("Could not retrieve all ! (GetAll)")
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(Hdlr)
            End Try
            Return col
        End Function

        ''' <summary>
        ''' Saves each action on one handler; a False from any item rolls back a borrowed handler
        ''' and returns False. Once all succeed, actions flagged deleted are gathered into a
        ''' separate list and then removed, because removing items from col while enumerating it
        ''' would break the For Each.
        ''' </summary>
        Public Shared Function Save(ByVal col As TaskActions, Optional ByVal hdlr As IDBHandler = Nothing) As Boolean
            Dim LocalHdlr As IDBHandler = hdlr
            If LocalHdlr Is Nothing Then LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim obj As TaskAction
            Try
                For Each obj In col
                    If Not Save(obj, LocalHdlr) Then
                        If hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
                        Return False
                    End If
                Next
                ' Remove all objects already deleted
                Dim deletedActions As New List(Of TaskAction)
                For Each obj In col
                    If obj.IsDeleted Then
                        deletedActions.Add(obj)
                    End If

                Next
                For Each obj In deletedActions
                    col.Remove(obj)
                Next
            Catch ex As Exception
                If hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
                Trace.WriteLineIf(TraceBS.Enabled, "Class: Task_ActionDBLayer Method: Save Collection(): " & ex.Message)
                Throw New Exception("Could not save ! (Save)")
            Finally
                If hdlr Is Nothing Then
                    DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)

                End If

            End Try
            Return True
        End Function
        ''' <summary>
        ''' New actions are inserted through TASK_ACTION_INS and receive their ID and create time;
        ''' existing ones are written only when dirty, updated through TASK_ACTION_UPD or, if
        ''' flagged deleted, removed through Delete on the same handler. A clean existing action
        ''' costs no query.
        ''' </summary>
        Public Shared Function Save(ByVal obj As TaskAction, Optional ByVal hdlr As IDBHandler = Nothing) As Boolean
            Dim Qry As String
            Dim LocalHdlr As IDBHandler = hdlr
            If LocalHdlr Is Nothing Then LocalHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Try
                ' IsDeleted is tested only for existing actions, so a new action goes to the
                ' insert whatever its deleted flag.
                If obj.IsNew Then
                    Qry = "select * from TASK_ACTION_INS("
                    Qry &= DBFunction.TimeStampToDB(obj.StrtDtTime) & ","
                    Qry &= DBFunction.TimeStampToDB(obj.EndDtTime) & ","
                    Qry &= DBFunction.IntToDB(obj.StaffID) & ","
                    Qry &= DBFunction.StringToDB(obj.StaffCode) & ","
                    Qry &= DBFunction.StringToDB(obj.Notes) & ","
                    Qry &= DBFunction.IntToDB(obj.FKID) & ","
                    Qry &= DBFunction.IntToDB(obj.TPriority) & ","
                    Qry &= DBFunction.StringToDB(obj.Param2) & ","
                    Qry &= DBFunction.StringToDB(obj.Param3) & ","
                    Qry &= DBFunction.IntToDB(obj.Param1) & ","
                    ' Positions must match TASK_ACTION_INS; the value sent as ActionOwnedBy is
                    ' what GetTaskAction later reads back from ta_actiontype.
                    Qry &= DBFunction.IntToDB(obj.ActionOwnedBy) & ","
                    Qry &= DBFunction.BoolToDB(obj.IsSystem) & ","
                    Qry &= DBFunction.StringToDB(obj.Name) & ","
                    Qry &= DBFunction.IntToDB(obj.FKIDChild) & ","
                    Qry &= DBFunction.IntToDB(obj.ActionType)
                    Qry &= ")"
                    Try
                        Dim rdr As IDataReader = LocalHdlr.executeQry(Qry)
                        If rdr.Read Then
                            obj.ID = DBFunction.DBToInt(rdr.Item(0).ToString())
                            obj.CreateDtTm = DBFunction.DBToTimeStamp(rdr.Item(1))
                            obj.IsDirty = False
                            rdr.Close()
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try

                Else
                    If obj.IsDirty Then
                        If Not obj.IsDeleted Then
                            Qry = "execute procedure TASK_ACTION_UPD("
                            Qry &= DBFunction.TimeStampToDB(obj.StrtDtTime) & ","
                            Qry &= DBFunction.TimeStampToDB(obj.EndDtTime) & ","
                            Qry &= DBFunction.IntToDB(obj.StaffID) & ","
                            Qry &= DBFunction.StringToDB(obj.StaffCode) & ","
                            Qry &= DBFunction.StringToDB(obj.Notes) & ","
                            Qry &= DBFunction.IntToDB(obj.FKID) & ","
                            ' Unlike the insert, the update list carries the action's own ID,
                            ' placed right after FKID.
                            Qry &= DBFunction.IntToDB(obj.ID) & ","
                            Qry &= DBFunction.IntToDB(obj.TPriority) & ","
                            Qry &= DBFunction.StringToDB(obj.Param2) & ","
                            Qry &= DBFunction.StringToDB(obj.Param3) & ","
                            Qry &= DBFunction.IntToDB(obj.Param1) & ","
                            Qry &= DBFunction.IntToDB(obj.ActionOwnedBy) & ","
                            Qry &= DBFunction.BoolToDB(obj.IsSystem) & ","
                            Qry &= DBFunction.StringToDB(obj.Name) & ","
                            Qry &= DBFunction.IntToDB(obj.FKIDChild) & ","
                            Qry &= DBFunction.IntToDB(obj.ActionType)
                            Qry &= ")"
                        Else
                            ' Delete receives LocalHdlr, so it neither rolls back nor frees it; on
                            ' this path Qry is not built and the command below is skipped.
                            Delete(obj.ID, LocalHdlr)
                        End If

                        Try
                            ' IsDirty is cleared for both updated and deleted actions.
                            If Not obj.IsDeleted Then LocalHdlr.executeCmd(Qry)
                            obj.IsDirty = False
                        Catch ex As Exception
                            Throw ex
                        End Try
                    End If
                End If

            Catch ex As Exception
                If hdlr Is Nothing Then LocalHdlr.rollbackTransaction()
                Trace.WriteLineIf(TraceBS.Enabled, "Class: Task_ActionDBLayer Method: Save Object(): " & ex.Message)
                Throw New Exception("Could not save ! (Save)")
            Finally
                If hdlr Is Nothing Then
                    DBPoolHandlerFactory.GetInstance().freeDBHandler(LocalHdlr)

                End If

            End Try
            Return True
        End Function
        ''' <summary>
        ''' A row that throws while being mapped is skipped; the rest are added in reader order.
        ''' </summary>
        Public Shared Function Make(ByVal r As IDataReader) As TaskActions
            Dim col As New TaskActions
            While r.Read
                Try
                    col.Add(GetTaskAction(r))
                Catch ex As Exception
                End Try
            End While
            Return col
        End Function
        ''' <summary>
        ''' Reads Task_Action columns by name, so it works both on plain Task_Action reads and on
        ''' joined Task rows where these columns sit beside the task's own.
        ''' </summary>
        Public Shared Function GetTaskAction(ByVal r As IDataReader) As TaskAction
            Dim obj As New TaskAction
            With obj
                .StrtDtTime = DBFunction.DBToTimeStamp(r.Item("ta_startdttime"))
                .EndDtTime = DBFunction.DBToTimeStamp(r.Item("ta_enddttime"))
                .StaffID = DBFunction.DBToInt(r.Item("ta_bystaff_id"))
                .StaffCode = DBFunction.DBtoString(r.Item("ta_bystaff_code"))
                .Notes = DBFunction.DBtoString(r.Item("ta_notes"))
                .FKID = DBFunction.DBToInt(r.Item("ta_fkid"))
                .FKIDChild = DBFunction.DBToInt(r.Item("ta_fkidchild"))
                .ID = DBFunction.DBToInt(r.Item("ta_id"))
                .TPriority = DBFunction.DBToInt(r.Item("ta_priority"))
                .Param2 = DBFunction.DBtoString(r.Item("ta_param2"))
                .Param3 = DBFunction.DBtoString(r.Item("ta_param3"))
                .Param1 = DBFunction.DBToInt(r.Item("ta_param1"))
                ' ta_actiontype feeds ActionOwnedBy and ta_actiontypechild feeds ActionType; the
                ' type-1 filters in this class test ta_actiontype.
                .ActionOwnedBy = DBFunction.DBToInt(r.Item("ta_actiontype"))
                .ActionType = DBFunction.DBToInt(r.Item("ta_actiontypechild"))
                .Name = DBFunction.DBtoString(r.Item("ta_name"))
                .CreateDtTm = DBFunction.DBToTimeStamp(r.Item("ta_createdttime"))
                .IsSystem = DBFunction.DBToBool(r.Item("ta_issystem"))
                .CreateDtTm = DBFunction.DBToTimeStamp(r.Item("ta_createdttime"))
                .IsDirty = False
            End With
            Return obj
        End Function
    End Class
#End Region
End Class
