Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports HWSCommon
Imports SearchObject
Imports FirebirdSql.Data.FirebirdClient


''' <summary>
''' Static data access for the APPOINTMENT_RECALL table, plus the ISearchableObject metadata that
''' the report/search layer reads. Each database method follows the same pattern: take a handler
''' from DBPoolHandlerFactory, run one statement, and return the handler to the pool on the success
''' path. On failure it returns the handler in the Catch block, writes a trace line, and throws a
''' new Exception. That new exception carries either the original message or a fixed one, never the
''' original exception object.
''' </summary>
Public Class AppRecallFactory
    Implements ISearchableObject

    Public app As Appointment
    ''' <summary>
    ''' Returns a one-column table of every distinct RECALL_NAME among recalls that are not
    ''' soft-deleted. A null RECALL_IS_DELETED counts as not deleted here, so those rows' names are
    ''' included.
    ''' </summary>
    Public Shared Function getDistinctRecallName() As DataTable
        Dim sql As String
        Dim localdb As IDBHandler
        Dim rst As DataTable
        sql = " select distinct RECALL_NAME from appointment_recall "
        sql &= " where APPOINTMENT_RECALL.RECALL_IS_DELETED = '0' or APPOINTMENT_RECALL.RECALL_IS_DELETED is null "

        Try
            ' The handler is freed on both the success and the Catch path, so each call gives back
            ' the one connection it took from the pool.
            localdb = DBPoolHandlerFactory.GetInstance.getNewHandler
            rst = localdb.getDataTable(sql)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: getRemainingRecall " + ex.Message)
            ' Callers receive a fresh Exception built from the message only. The details are kept
            ' only in the trace output, and only when ErrorHandler.TraceBS is enabled.
            Throw New Exception(ex.Message())
        End Try
        Return rst
    End Function
    ''' <summary>
    ''' Records a reception action on one recall row through the selectable procedure
    ''' APPOINTMENT_RECALL_ACTION. The row supplies the id, the actioned flag and the notes, and
    ''' mv_staff.Key supplies the staff code. The first column the procedure returns is written back
    ''' into the same DataRow as RECALL_ACTIONED_DATE, so dr must contain the columns RECALL_ID,
    ''' RECALL_ACTIONED, RECALL_NOTES and RECALL_ACTIONED_DATE.
    ''' </summary>
    Public Shared Sub ReceptionAction(dr As DataRow)

        Dim localdb As IDBHandler
        Dim cmd As FbCommand

        Try
            localdb = DBPoolHandlerFactory.GetInstance.getNewHandler
            cmd = localdb.getCommand
            ' Clearing the collection guarantees that only the four parameters added below are
            ' sent, even if the command obtained from the handler already carried parameters.
            cmd.Parameters.Clear()
            Dim rdr As IDataReader
            Dim sql As String = "select * from APPOINTMENT_RECALL_ACTION(@RECALL_ID,@RECALL_ACTIONED,@STAFF_CODE,@RECALL_COMMENT)"
            ' Values are copied straight from the DataRow, so a DBNull in the row goes to the
            ' procedure as a SQL null rather than raising here.
            cmd.Parameters.Add("@RECALL_ID", FbDbType.Integer).Value = dr("RECALL_ID")
            cmd.Parameters.Add("@RECALL_ACTIONED", FbDbType.Char).Value = dr("RECALL_ACTIONED")
            cmd.Parameters.Add("@STAFF_CODE", FbDbType.VarChar).Value = mv_staff.Key
            cmd.Parameters.Add("@RECALL_COMMENT", FbDbType.VarChar).Value = dr("RECALL_NOTES")
            cmd.CommandText = sql
            rdr = localdb.executeQry(cmd)
            ' Each returned row overwrites the date, so if the procedure returns several rows the
            ' last one wins. If it returns none, the row keeps its previous RECALL_ACTIONED_DATE.
            Do While rdr.Read()
                dr("RECALL_ACTIONED_DATE") = rdr(0)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: ReceptionAction " + ex.Message)
            Throw New Exception(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a WHERE fragment from the arguments and passes it as a single string argument to the
    ''' selectable procedure recall_list, which returns the table. recallnamesdb and provids are
    ''' inserted verbatim after "in", so they must already be parenthesised SQL lists such as
    ''' ('Flu','Review') or (3,7); Nothing skips that condition. Actioned = Nothing leaves the
    ''' actioned state unfiltered.
    ''' </summary>
    Public Shared Function search(recallnamesdb As String, provids As String, edue As Due, isInactive As Boolean, isdeleted As Boolean,
                                  dtfrom As DateTime, dtto As DateTime, isAllDate As Boolean, IsUrgentOnly As Boolean,
                                  Actioned As Boolean?) As DataTable

        Dim sql As String
        Dim localdb As IDBHandler
        Dim rst As DataTable
        sql = " Select * from appointment_recall left join staff on appointment_recall.RECALL_DOCTORID  = staff.STAFF_ID "
        sql &= " join patient on appointment_recall.RECALL_PATIENT_ID = patient.PATIENT_ID "
        sql &= " where "

        ' filter starts as Nothing. VB's &= treats Nothing as an empty string, so the first clause
        ' appended simply becomes the whole value.
        Dim filter As String
        ' Dates are compared with Nothing, which for DateTime means DateTime.MinValue, so an unset
        ' date counts as "not supplied". If both dates are set, a range is used. If only dtfrom is
        ' set, just a lower bound is used. If dtfrom is unset, an upper bound on dtto is used.
        ' Example: dtfrom set and dtto = MinValue gives "RECALL_DUE_DATE >= dtfrom" with no upper
        ' limit.
        If Not isAllDate Then
            If dtfrom > Nothing Then
                If dtto > Nothing Then
                    filter &= String.Format("(APPOINTMENT_RECALL.RECALL_DUE_DATE >= {0} AND APPOINTMENT_RECALL.RECALL_DUE_DATE <= {1}) ",
                                            DBFunction.DateToDB(dtfrom), DBFunction.DateToDB(dtto))
                Else
                    ' The format string has only {0}, so the dtto argument passed here does not
                    ' appear in the clause.
                    filter &= String.Format("(APPOINTMENT_RECALL.RECALL_DUE_DATE >= {0}) ",
                                            DBFunction.DateToDB(dtfrom), DBFunction.DateToDB(dtto))
                End If
            Else

                filter &= String.Format("(APPOINTMENT_RECALL.RECALL_DUE_DATE <= {0}) ",
                                        DBFunction.DateToDB(dtto))

            End If
        End If

        If Not recallnamesdb Is Nothing Then
            filter &= " and appointment_recall.RECALL_NAME in " & recallnamesdb
        End If
        If Not provids Is Nothing Then
            filter &= " and appointment_recall.RECALL_DOCTORID in " & provids
        End If

        ' When isInactive is False, only active, non-deceased patients are returned. When it is
        ' True, patient state is not filtered at all.
        If Not isInactive Then
            filter &= " and patient.PATIENT_ACTIVE = '1' and patient.PATIENT_DECEASED = '0' "
        End If

        ' True matches RECALL_ACTIONED = '1' and False matches '0'. With either value, rows whose
        ' RECALL_ACTIONED is null match neither condition.
        If Actioned.HasValue Then
            If Actioned.GetValueOrDefault Then
                filter &= " and APPOINTMENT_RECALL.RECALL_ACTIONED = '1' "
            Else
                filter &= " and APPOINTMENT_RECALL.RECALL_ACTIONED = '0' "
            End If
        End If

        ' Overdue treats a null RECALL_VISIT_COMPLETE as incomplete. Recalled requires '1'. Both
        ' adds no condition, so complete and incomplete recalls are returned together.
        Select Case edue
            Case Due.Overdue
                filter &= "  and (APPOINTMENT_RECALL.RECALL_VISIT_COMPLETE = '0' or APPOINTMENT_RECALL.RECALL_VISIT_COMPLETE is null)"
            Case Due.Recalled
                filter &= "  and (APPOINTMENT_RECALL.RECALL_VISIT_COMPLETE = '1')"
            Case Due.Both

        End Select

        ' With isdeleted False the test is "<> '1'", and under SQL null comparison rules this also
        ' leaves out rows whose RECALL_IS_DELETED is null.
        If Not isdeleted Then
            filter &= " and APPOINTMENT_RECALL.RECALL_IS_DELETED <> '1' "
        End If

        If IsUrgentOnly Then
            filter &= " and APPOINTMENT_RECALL.RECALL_IS_URGENT = '1' "
        End If

        ' When the date block adds nothing (isAllDate True), the first clause begins with " and".
        ' Trimming and then dropping the first three characters turns it into a bare predicate.
        ' Example: " and patient.PATIENT_ACTIVE = '1' ..." becomes "and patient..." after Trim,
        ' then " patient.PATIENT_ACTIVE = '1' ...".
        filter = Trim(filter)
        If filter.StartsWith("and") Then
            filter = filter.Substring(3)
        End If
        ' Only this call is executed. The whole filter travels as one string literal produced by
        ' DBFunction.StringToDB, and recall_list applies it on the server.
        sql = "select * from recall_list(" & DBFunction.StringToDB(filter, False, True, True) & ")"
        sql = Trim(sql)

        Try
            localdb = DBPoolHandlerFactory.GetInstance.getNewHandler
            rst = localdb.getDataTable(sql)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: getRemainingRecall " + ex.Message)
            Throw New Exception(ex.Message())
        End Try
        Return rst
    End Function
    ''' <summary>
    ''' Loads one recall as an AppRecall, or returns Nothing when no row has that id. This lookup
    ''' does not test RECALL_IS_DELETED, so soft-deleted recalls are still returned.
    ''' </summary>
    Public Shared Function getRecallbyID(rid As Integer) As AppRecall

        Dim app As AppRecall
        Dim localdb As IDBHandler
        Dim rdr As IDataReader
        Dim sql As String

        sql = "select * from appointment_recall "
        sql &= "where RECALL_ID = " & rid
        Try
            localdb = DBPoolHandlerFactory.GetInstance.getNewHandler
            rdr = localdb.executeQry(sql)
            If rdr.Read() Then
                app = New AppRecall
                app.BeginEdit()
                ' The id is set before setRecall because setRecall uses a.ID to load the recall's
                ' actions through ActionDBLayer.
                app.setId(rdr("recall_id"))
                setRecall(rdr, app)
                ' The change flags are reset after all properties are filled. saveRecall branches
                ' on IsNew and IsDirty, so it treats a freshly loaded recall as an existing,
                ' unchanged record until a property is edited.
                app.clearDirty()
                app.clearNew()
                app.EndEdit()
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: getRecallbyID " + ex.Message)
            Throw New Exception(ex.Message())
        End Try
        Return app

    End Function
    ''' <summary>
    ''' Returns every non-deleted recall of one patient as an AppRecalls collection, which is empty
    ''' when the patient has none. Each item is built with the same BeginEdit, setId, setRecall and
    ''' flag-reset sequence as getRecallbyID.
    ''' </summary>
    Public Shared Function getRecallbyPatientID(pid As Integer) As AppRecalls

        Dim app As AppRecall
        Dim localdb As IDBHandler
        Dim rdr As IDataReader
        Dim sql As String
        Dim apps As New AppRecalls
        Dim loaded As Boolean

        loaded = False
        sql = "select * from appointment_recall "
        ' "<> '1'" under SQL null comparison also leaves out rows whose RECALL_IS_DELETED is null.
        sql &= "where RECALL_IS_DELETED <> '1' " & " and recall_patient_id = " & pid
        Try
            localdb = DBPoolHandlerFactory.GetInstance.getNewHandler
            rdr = localdb.executeQry(sql)
            Do While rdr.Read()
                app = New AppRecall
                app.BeginEdit()
                app.setId(rdr("recall_id"))
                setRecall(rdr, app)
                app.clearDirty()
                app.clearNew()
                app.EndEdit()

                apps.Add(app)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: getRecallbyPatientID " + ex.Message)
            Throw New Exception(ex.Message())
        End Try
        Return apps

    End Function
    ''' <summary>
    ''' Persists an AppRecall through one of two stored procedures. New objects go to
    ''' appointment_recall_insert, which returns the generated id. Dirty existing objects go to
    ''' appointment_recall_update. Anything else, and Nothing, returns without touching the
    ''' database. The function declares no return type and never assigns a result, so it returns
    ''' Nothing to the caller.
    ''' </summary>
    Public Shared Function saveRecall(mApp As AppRecall)
        Dim sql As String

        If mApp Is Nothing Then
            Exit Function
        End If
        Dim localDB As IDBHandler
        Dim rdr As IDataReader
        Dim changed As Boolean = False
        ' Arguments are positional and must match the insert procedure's parameter order exactly.
        ' Adding a column means changing both this list and the procedure. The insert list has no
        ' Active value, while the update list does.
        If mApp.IsNew Then
            sql = "select * from appointment_recall_insert("
            'no key for insert
            sql &= DBFunction.IntToDB(mApp.AppID)
            sql &= "," & DBFunction.StringToDB(mApp.Name)
            sql &= "," & DBFunction.StringToDB(mApp.Reason)
            sql &= "," & DBFunction.BoolToDB(mApp.Reminder)
            sql &= "," & DBFunction.BoolToDB(mApp.Recurring)
            sql &= "," & mApp.RecallDays
            sql &= "," & DBFunction.DateToDB(mApp.RecallCreated)
            sql &= "," & DBFunction.DateToDB(mApp.RecallDue)
            sql &= "," & mApp.RecallPatientID
            sql &= "," & DBFunction.BoolToDB(mApp.RecallVisitComplete)
            sql &= "," & DBFunction.BoolToDB(mApp.IsUrgent)
            sql &= "," & DBFunction.IntToDB(mApp.DoctorID)
            sql &= "," & DBFunction.StringToDB(mApp.DoctorCode, False)
            sql &= ")"
            Try
                localDB = DBPoolHandlerFactory.GetInstance().getNewHandler()
                rdr = localDB.executeQry(sql)
                ' The procedure's first result column is the new RECALL_ID. If no row comes back,
                ' the object stays flagged as new and unsaved, and no exception is raised.
                If rdr.Read() Then
                    mApp.setId(rdr.GetInt32(0))
                    mApp.clearNew()
                    mApp.clearDirty()
                    changed = True
                End If
                DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: SaveRecall " + ex.Message)
                ' The underlying database message goes only to the trace; callers always see the
                ' same fixed text.
                Throw New Exception("Could not save Appointment recall.")
            End Try
        ElseIf mApp.IsDirty Then
            ' The update is run with "execute procedure" and returns nothing. The key comes first,
            ' followed by the same fields as the insert, with Active inserted after
            ' RecallVisitComplete.
            sql = "execute procedure appointment_recall_update("
            sql &= mApp.ID 'key frist
            sql &= "," & DBFunction.IntToDB(mApp.AppID)
            sql &= "," & DBFunction.StringToDB(mApp.Name)
            sql &= "," & DBFunction.StringToDB(mApp.Reason)
            sql &= "," & DBFunction.BoolToDB(mApp.Reminder)
            sql &= "," & DBFunction.BoolToDB(mApp.Recurring)
            sql &= "," & mApp.RecallDays
            sql &= "," & DBFunction.DateToDB(mApp.RecallCreated)
            sql &= "," & DBFunction.DateToDB(mApp.RecallDue)
            sql &= "," & mApp.RecallPatientID
            sql &= "," & DBFunction.BoolToDB(mApp.RecallVisitComplete)
            sql &= "," & DBFunction.BoolToDB(mApp.Active)
            sql &= "," & DBFunction.BoolToDB(mApp.IsUrgent)
            sql &= "," & DBFunction.IntToDB(mApp.DoctorID)
            sql &= "," & DBFunction.StringToDB(mApp.DoctorCode, False)
            sql &= ")"
            Try
                localDB = DBPoolHandlerFactory.GetInstance().getNewHandler()
                localDB.executeCmd(sql)
                ' Only the dirty flag is cleared, because an object reaching this branch is
                ' already not new.
                mApp.clearDirty()
                DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: SaveRecall " + ex.Message)
                Throw New Exception("Could not save Appointment recall.")
            End Try
        End If
    End Function

    Public Shared Sub UpdateNotes(recallId As Integer, notes As String)
        Dim localdb As IDBHandler
        Try

            Dim sql As String = "update APPOINTMENT_RECALL set RECALL_NOTES = @notes " &
                "  where RECALL_ID = " & recallId


            localdb = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' The cast to FbCommand gives access to the Parameters.Add(name, value) overload used
            ' below.
            Dim cmd As FbCommand = CType(localdb.getCommand, FbCommand)

            cmd.Parameters.Add("notes", notes)
            cmd.CommandText = sql

            localdb.executeCmd(cmd)

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: UpdateNotes " + ex.Message)
            Throw New Exception("Could not save recall notes.")
        Finally
            ' Unlike the other methods, this one releases the handler in Finally, so it is
            ' returned to the pool exactly once on every path.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
        End Try
    End Sub

    ''' <summary>
    ''' Selects recalls due exactly on fordt that are incomplete and not deleted, together with the
    ''' patient name and mobile fields. Recalls that already have a non-deleted SMS row for the
    ''' given system preference are excluded. Because RECALL_DUE_DATE must also be on or after
    ''' today, a past fordt returns an empty table. Example: fordt = tomorrow returns tomorrow's
    ''' recalls that have not yet had an SMS for that preference.
    ''' </summary>
    Public Shared Function getDueRecallRecordIdsDT(syspref As SystemPreferences, fordt As Date) As DataTable
        Dim sql As String
        Dim success As Boolean
        Dim localDB As IDBHandler
        Dim dt As New DataTable
        success = False
        sql = " select APPOINTMENT_RECALL.RECALL_ID, APPOINTMENT_RECALL.APPOINTMENT_ID, "
        sql &= " APPOINTMENT_RECALL.RECALL_DOCTORID, Patient.PATIENT_ID, "
        sql &= " PATIENT.PATIENT_MI  , PATIENT.PATIENT_TITLE , PATIENT.PATIENT_LNAME, "
        sql &= " PATIENT.PATIENT_FNAME, PATIENT.PATIENT_MOBILE "
        sql &= " FROM APPOINTMENT_RECALL join PATIENT on APPOINTMENT_RECALL.RECALL_PATIENT_ID = PATIENT.PATIENT_ID "
        ' recall_visit_complete = '0' excludes rows where that column is null; only rows
        ' explicitly marked incomplete qualify.
        sql &= " where (RECALL_IS_DELETED = '0' or RECALL_IS_DELETED is null) and recall_visit_complete = '0' "

        sql &= " and RECALL_DUE_DATE = " & DBFunction.DateToDB(fordt)
        sql &= " And RECALL_DUE_DATE >= " & DBFunction.DateToDB(Today)
        ' The sub-select requires SMS_RECALL_ID to be not null because NOT IN against a list that
        ' contains a null matches no rows.
        sql &= " AND APPOINTMENT_RECALL.RECALL_ID NOT IN ("
        sql &= " select sms.SMS_RECALL_ID from sms where "
        sql &= " SMS.SYSTEM_PREFERENCE_ID = " & DBFunction.IntToDB(syspref)
        sql &= " and    (SMS_ISDEL IS NULL OR SMS_ISDEL = '0') "
        sql &= " and SMS.SMS_RECALL_ID IS not NULL "
        sql &= " )"

        Try
            localDB = DBPoolHandlerFactory.GetInstance().getNewHandler()
            dt = localDB.getDataTable(sql)
            success = True
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: getDueRecallRecordIdsDT " + ex.Message)
        End Try
        ' On failure this method returns Nothing instead of throwing. Callers must test for
        ' Nothing, which is different from an empty table meaning nothing is due.
        If Not success Then Return Nothing Else Return dt
    End Function
    ''' <summary>
    ''' Returns incomplete, non-deleted recalls due on or before today's date as taken from the
    ''' database server. The optional pid defaults to -1, so any pid of zero or less returns due
    ''' recalls for all patients.
    ''' </summary>
    Public Shared Function getDueRecallsDT(Optional pid As Integer = -1) As DataTable

        Dim sql As String
        Dim success As Boolean
        Dim localDB As IDBHandler
        Dim dt As New DataTable
        success = False
        sql = "select * from appointment_recall "
        ' cast('today' as DATE) from rdb$database is Firebird's way of getting the server's
        ' current date. It ties "today" to the server clock rather than the client's.
        sql &= "where RECALL_IS_DELETED <> '1' and recall_visit_complete = '0' and RECALL_DUE_DATE <= (SELECT cast('today' as DATE) FROM rdb$database)"
        If pid > 0 Then
            sql &= " and recall_patient_id = " & pid
        End If
        Try
            localDB = DBPoolHandlerFactory.GetInstance().getNewHandler()
            dt = localDB.getDataTable(sql)
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: getDueRecallsDT " + ex.Message)
            Throw New Exception(ex.Message())
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Returns the raw APPOINTMENT_RECALL row for one id as a DataTable, empty when the id does not
    ''' exist. Deleted recalls are not filtered out.
    ''' </summary>
    Public Shared Function getRecallByIDDT(recallid As Integer) As DataTable
        Dim sql As String
        Dim localDB As IDBHandler
        Dim dt As New DataTable
        sql = "select * from appointment_recall where RECALL_ID = " & DBFunction.IntToDB(recallid)
        Try
            localDB = DBPoolHandlerFactory.GetInstance().getNewHandler()
            dt = localDB.getDataTable(sql)
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: getRecallByIDDT " + ex.Message)
            Throw New Exception(ex.Message())
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Returns a patient's incomplete, non-deleted recalls due up to 14 days ahead of the client's
    ''' current date, as AppRecall objects in a VB Collection. Example: a recall due in 10 days is
    ''' included, and one due in 15 days is not. Unlike getDueRecallsDT, this method looks ahead and
    ''' uses the client clock.
    ''' </summary>
    Public Shared Function getDueRecalls(pid As Integer) As Collection
        Dim app As AppRecall
        Dim localdb As IDBHandler
        Dim rdr As IDataReader
        Dim sql As String
        Dim apps As New Collection
        Dim loaded As Boolean

        loaded = False
        sql = "select * from appointment_recall "
        ' In the format "yyyy\/MM\/dd" the backslashes make "/" a literal separator, so the
        ' culture's date separator never changes the string sent to the database.
        sql &= "where RECALL_IS_DELETED <> '1' " & " and recall_patient_id = " & pid &
            " and recall_visit_complete = '0' and RECALL_DUE_DATE <= '" & Date.Today.AddDays(14).ToString("yyyy\/MM\/dd") & "'"
        Try
            localdb = DBPoolHandlerFactory.GetInstance.getNewHandler
            rdr = localdb.executeQry(sql)
            Do While rdr.Read()
                app = New AppRecall
                app.BeginEdit()
                app.setId(rdr("recall_id"))
                setRecall(rdr, app)
                app.clearDirty()
                app.clearNew()
                app.EndEdit()

                apps.Add(app)
            Loop
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localdb)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: getRemainingRecall " + ex.Message)
            Throw New Exception(ex.Message())
        End Try
        Return apps
    End Function
    ''' <summary>
    ''' Soft-deletes the recall in the database through the integer overload, then marks the object
    ''' as deleted. If the database update throws, the object is left unchanged and the caller gets
    ''' a fixed message.
    ''' </summary>
    Public Shared Function deleteRecall(ar As AppRecall)
        Try
            deleteRecall(ar.ID)
            ar.BeginEdit()
            ar.IsDeleted = True
            ar.EndEdit()
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: deleteRecall " + ex.Message)
            Throw New Exception("Could not delete recall.")
        End Try

    End Function
    ''' <summary>
    ''' Soft delete: the row stays and only RECALL_IS_DELETED is set to '1'. The list queries in
    ''' this class exclude it afterwards, while getRecallbyID and getRecallByIDDT still return it.
    ''' </summary>
    Public Shared Function deleteRecall(recallid As Integer)
        Dim sql As String
        sql = "update appointment_recall set RECALL_IS_DELETED = '1' where RECALL_ID =" & recallid
        Dim localDB As IDBHandler
        Try
            localDB = DBPoolHandlerFactory.GetInstance().getNewHandler()
            localDB.executeCmd(sql)
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: deleteRecall " + ex.Message)
            Throw New Exception("Could not delete recall.")
        End Try
    End Function
    ''' <summary>
    ''' Copies one reader row into an AppRecall, converting nulls through the DBFunction helpers.
    ''' Every column named here must be present in the caller's select, which is why each caller
    ''' uses "select * from appointment_recall". The child actions are loaded last, keyed on a.ID,
    ''' so the id must already be set.
    ''' </summary>
    Private Shared Sub setRecall(ByVal reader As IDataReader, a As AppRecall)
        a.Name = DBtoString(reader("recall_name").ToString)
        a.Reason = DBtoString(reader("recall_reason").ToString)
        a.RecallCreated = DBToDate(reader("recall_create_date"))
        a.AppID = DBToInt(reader, "appointment_id")
        a.RecallDays = DBToInt(reader, "recall_days", True)
        a.RecallDue = DBToDate(reader("recall_due_date"))
        a.RecallVisitComplete = DBToBool(reader("recall_visit_complete").ToString)
        ' This value is assigned without a DBTo helper, so RECALL_PATIENT_ID is expected to be
        ' non-null in any row read here.
        a.RecallPatientID = reader("recall_patient_id")
        a.Recurring = DBToBool(reader("recall_recurring").ToString)
        a.Reminder = DBToBool(reader("recall_reminder").ToString)
        a.Active = DBToBool(reader("recall_is_active").ToString)
        a.IsDeleted = DBToBool(reader("RECALL_IS_DELETED").ToString)
        a.IsUrgent = DBToBool(reader("RECALL_IS_URGENT").ToString)
        a.DoctorID = DBToInt(reader, "RECALL_DOCTORID")
        a.DoctorCode = DBtoString(reader("RECALL_DOCTORCODE").ToString)
        a.NumOfSMS = DBToInt(reader("RECALL_NO_SMSS").ToString)
        a.Actioned = DBToBool(reader("RECALL_ACTIONED").ToString)
        a.ActionedDate = DBToTimeStamp(reader("RECALL_ACTIONED_DATE"))
        a.ActionedStaff = DBtoString(reader("RECALL_ACTIONED_STAFF").ToString)
        a.Comments = DBtoString(reader("RECALL_NOTES").ToString)
        a.NoOfAction = DBToInt(reader, "RECALL_NO_ACIONED")

        ' This makes a second database call for every recall loaded, so loading N recalls issues N
        ' extra action lookups.
        ActionDBLayer.GetByRecallID(a.ID, a.Actions)

    End Sub
    ''' <summary>
    ''' Passes both names as string literals to the APPOINTMENT_RECALL_MERGE procedure. All the
    ''' merge logic runs on the server; this method only runs the call and maps failures to a fixed
    ''' exception message.
    ''' </summary>
    Public Shared Function MergeRecall(oldname As String, newname As String)
        Dim sql As String

        sql = String.Format("execute procedure APPOINTMENT_RECALL_MERGE({0}, {1}) ",
                            DBFunction.StringToDB(oldname, False),
                            DBFunction.StringToDB(newname, False))

        Dim localDB As IDBHandler
        Try
            localDB = DBPoolHandlerFactory.GetInstance().getNewHandler()
            localDB.executeCmd(sql)
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: deleteRecall " + ex.Message)
            Throw New Exception("Could not delete recall.")
        End Try

    End Function

    ''' <summary>
    ''' Both overloads only construct an AppRecall in memory. Nothing is written until the object is
    ''' passed to saveRecall.
    ''' </summary>
    Public Shared Function createNewAppRecall() As AppRecall
        Dim ar As AppRecall = New AppRecall
        Return ar
    End Function
    Public Shared Function createNewAppRecall(ByVal id As Integer) As AppRecall
        Dim ar As AppRecall = New AppRecall(id)
        Return ar
    End Function
    ''' <summary>
    ''' Sets RECALL_VISIT_COMPLETE to '1', which removes the recall from getDueRecalls,
    ''' getDueRecallsDT and getDueRecallRecordIdsDT, since all three require '0'. An id of zero or
    ''' less is ignored without any database call or error.
    ''' </summary>
    Public Shared Sub markComplete(recallid As Integer)
        Dim sql As String
        If recallid > 0 Then
            sql = "update appointment_recall set RECALL_VISIT_COMPLETE = '1' where RECALL_ID =" & recallid

            Dim localDB As IDBHandler
            Try
                localDB = DBPoolHandlerFactory.GetInstance().getNewHandler()
                localDB.executeCmd(sql)
                DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB)
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(localDB, True)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: AppRecallFactory Method: markComplete " + ex.Message)
                Throw New Exception("Could not mark recall completed.")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The three read-only properties identify this searchable object to the search layer:
    ''' AppRecall is the object type, APPOINTMENT_RECALL the base table, and "Recalls" the label
    ''' shown to users.
    ''' </summary>
    ReadOnly Property ObjectType As Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(AppRecall)
        End Get
    End Property

    ReadOnly Property TableName As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "APPOINTMENT_RECALL"
        End Get
    End Property

    ReadOnly Property DisplayText As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Recalls"
        End Get
    End Property

    ''' <summary>
    ''' Describes the columns the report builder may search on. Each Field ties a database column to
    ''' a display name, a field type and XML names under APPOINTMENT_RECALL. With getChildren True,
    ''' one-to-one sub-items for Appointment, Patient and Staff are added, each with its own
    ''' searchable object. With False, only the recall's own columns are returned.
    ''' </summary>
    Public Function GetSearchableFields(Optional getChildren As Boolean = True) As Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim fields As New Fields

        Dim f As New Field
        f.DBFieldName = "RECALL_NAME"
        f.DisplayName = "Name"
        f.DefaultHeaderName = "Name"
        f.FieldType = FieldType.TextType
        f.TableName = Me.TableName
        f.XmlName = "RECALL_NAME"
        f.XmlTableName = Me.TableName
        fields.Add(f)

        f = New Field
        f.DBFieldName = "RECALL_NAME"
        f.DisplayName = "Reason"
        f.DefaultHeaderName = "Reason"
        f.FieldType = FieldType.TextType
        f.TableName = Me.TableName
        f.XmlName = "RECALL_NAME"
        f.XmlTableName = Me.TableName
        fields.Add(f)

        f = New Field
        f.DBFieldName = "RECALL_REASON"
        f.DisplayName = "Notes"
        f.DefaultHeaderName = "Notes"
        f.FieldType = FieldType.TextType
        f.TableName = Me.TableName
        f.XmlName = "RECALL_REASON"
        f.XmlTableName = Me.TableName
        fields.Add(f)

        f = New Field
        f.DBFieldName = "RECALL_CREATE_DATE"
        f.DisplayName = "Create Date"
        f.DefaultHeaderName = "Create Date"
        f.FieldType = FieldType.DateType
        f.TableName = Me.TableName
        f.XmlName = "RECALL_CREATE_DATE"
        f.XmlTableName = Me.TableName
        fields.Add(f)

        f = New Field
        f.DBFieldName = "RECALL_DUE_DATE"
        f.DisplayName = "Due Date"
        f.DefaultHeaderName = "Due Date"
        f.FieldType = FieldType.DateType
        f.TableName = Me.TableName
        f.XmlName = "RECALL_DUE_DATE"
        f.XmlTableName = Me.TableName
        fields.Add(f)

        f = New Field
        f.DBFieldName = "RECALL_VISIT_COMPLETE"
        f.DisplayName = "Visit Completed"
        f.DefaultHeaderName = "Visit Complete"
        f.FieldType = FieldType.BooleanType
        f.TableName = Me.TableName
        f.XmlName = "RECALL_VISIT_COMPLETE"
        f.XmlTableName = Me.TableName
        fields.Add(f)

        f = New Field
        f.DBFieldName = "RECALL_IS_URGENT"
        f.DisplayName = "Urgent"
        f.DefaultHeaderName = "Urgent"
        f.FieldType = FieldType.BooleanType
        f.TableName = Me.TableName
        f.XmlName = "RECALL_IS_URGENT"
        f.XmlTableName = Me.TableName
        fields.Add(f)

        f = New Field
        f.DBFieldName = "RECALL_DOCTORCODE"
        f.DisplayName = "Doctor"
        f.DefaultHeaderName = "Doctor"
        f.FieldType = FieldType.TextType
        f.TableName = Me.TableName
        f.XmlName = "RECALL_DOCTORCODE"
        f.XmlTableName = Me.TableName
        fields.Add(f)

        If getChildren Then
            f = New Field
            f.DBFieldName = ""
            f.DisplayName = "Appointment"
            f.FieldType = FieldType.SubItemType
            f.RelationName = "Appointment"
            ' The join field arrays are paired by position: APPOINTMENT_RECALL.APPOINTMENT_ID is
            ' joined to APPOINTMENT.APPOINTMENT_ID.
            f.MyJoinFields = {"APPOINTMENT_ID"}
            f.RelJoinFields = {"APPOINTMENT_ID"}
            ' The child's field set is obtained by casting a temporary Appointment to
            ' ISearchableObjectProvider. The same approach is used for Patient and Staff below.
            f.SearchableObject = DirectCast(New Appointment(), ISearchableObjectProvider).getSearchableObject(GetType(Appointment))
            f.SubItemType = SubItemType.ONEToONE
            f.TableName = "APPOINTMENT"
            f.XmlName = "Appointment"
            f.XmlTableName = Me.TableName
            fields.Add(f)

            f = New Field
            f.DBFieldName = ""
            f.DefaultHeaderName = ""
            f.DisplayName = "Patient"
            f.FieldType = FieldType.SubItemType
            f.SubItemType = SubItemType.ONEToONE
            f.TableName = "PATIENT"
            f.RelationName = "PATIENT"
            f.XmlName = "PATIENT"
            f.XmlTableName = Me.TableName

            ' RECALL_PATIENT_ID on the recall is joined to patient_id on PATIENT.
            f.MyJoinFields = {"RECALL_PATIENT_ID"}
            f.RelJoinFields = {"patient_id"}
            f.SearchableObject = DirectCast(New Patient(), ISearchableObjectProvider).getSearchableObject(New Patient().GetType)
            fields.Add(f)

            f = New Field
            f.DBFieldName = ""
            f.DefaultHeaderName = ""
            f.DisplayName = "Staff"
            f.FieldType = FieldType.SubItemType
            f.SubItemType = SubItemType.ONEToONE
            f.TableName = "STAFF"
            f.RelationName = "STAFF"
            f.XmlName = "STAFF"
            f.XmlTableName = Me.TableName

            ' RECALL_DOCTORID is joined to staff_id, the same relation that search uses for its
            ' staff join.
            f.MyJoinFields = {"RECALL_DOCTORID"}
            f.RelJoinFields = {"staff_id"}
            f.SearchableObject = DirectCast(New Staff(), ISearchableObjectProvider).getSearchableObject(New Staff().GetType)
            fields.Add(f)

        End If


        Return fields
    End Function

    ''' <summary>
    ''' The selectable fields are exactly the searchable ones, including the child relations when
    ''' getChildren is True.
    ''' </summary>
    Public Function GetSelectableFields(Optional getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function

    ''' <summary>
    ''' Where-clause building is delegated to DataSetCreator, which is given the report definition
    ''' and this table's name.
    ''' </summary>
    Public Function GetWhereCond(rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim dc As New DataSetCreator
        Return dc.getWhereCond(rpt, Me.TableName)
    End Function

    ''' <summary>
    ''' RECALL_ID is the single primary-key field. Assigning to the function name builds up the
    ''' value that is returned.
    ''' </summary>
    Function GetPkFields() As Fields Implements ISearchableObject.GetPkFields
        GetPkFields = New Fields
        Dim f As Field

        f = New Field
        f.DBFieldName = "RECALL_ID"
        f.DisplayName = "recallID"
        f.FieldType = FieldType.NumType
        f.TableName = TableName
        f.XmlName = "RECALL_ID"
        f.XmlTableName = TableName
        GetPkFields.Add(f)

    End Function

    ''' <summary>
    ''' Starts from the primary-key list and adds APPOINTMENT_ID and recall_patient_id. These two
    ''' are the MyJoinFields of the Appointment and Patient sub-items, so a report always has the
    ''' values needed for those joins. RECALL_DOCTORID, used by the Staff join, is not added here.
    ''' </summary>
    Function GetMandatoryFields() As Fields Implements ISearchableObject.GetMandatoryFields
        GetMandatoryFields = GetPkFields()
        Dim f As Field

        f = New Field
        f.DBFieldName = "APPOINTMENT_ID"
        f.DisplayName = "AppointmentID"
        f.FieldType = FieldType.NumType
        f.TableName = TableName
        f.XmlName = "APPOINTMENT_ID"
        f.XmlTableName = TableName
        GetMandatoryFields.Add(f)

        f = New Field
        f.DBFieldName = "recall_patient_id"
        f.DisplayName = ""
        f.FieldType = FieldType.NumType
        f.TableName = TableName
        f.DefaultHeaderName = ""
        f.XmlName = "PATIENT_ID"
        f.XmlTableName = TableName
        f.TableName = TableName

        GetMandatoryFields.Add(f)


    End Function

    ''' <summary>
    ''' Building the data set is left entirely to DataSetCreator, which works from the report
    ''' definition alone.
    ''' </summary>
    Public Function GetDataSet(rpt As SearchObject.Report) As System.Data.DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim dc As New DataSetCreator

        Return dc.GetDataSet(rpt)

    End Function


End Class
