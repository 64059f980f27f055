' Reads, saves and deletes report definitions in the REPORTDETAIL table and keeps each report's
' linked task in step through TaskDBLayer. Every public method takes a handler from
' DBPoolHandlerFactory and frees it in Finally. On failure it rolls back that handler's
' transaction and rethrows. Reads pass their data reader to Make, which turns the rows into
' ReportDetail objects and loads each linked task. Save writes the report first and its task
' second on the same handler. When the report had no task yet, it then stores the task's ID back
' on the report row.
Option Strict On
Option Explicit On 

Imports HWSCommon
Imports System.Diagnostics

Public Class ReportDetailDBLayer


    ''' <summary>
    ''' Deletes the report row and then its linked task, both through one pooled handler. It returns
    ''' whether a report row was deleted, or throws, and the handler always goes back to the pool.
    ''' </summary>
    Public Shared Function Delete(ByVal rpt As ReportDetail) As Boolean

        Dim strCmd As String
        Dim deleted As Boolean
        Dim dbHandler As IDBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler
        Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = dbHandler.getCommand()

        Try

            ' Only the non-admin branch also requires the row to belong to rpt.StaffID, so a
            ' non-admin deleting another staff member's report matches no row.
            If IsAdmin Then

                strCmd = "DELETE FROM REPORTDETAIL WHERE REPORTDETAIL.ID = {0}"

                strCmd = String.Format(strCmd, DBFunction.IntToDB(rpt.ID))

            Else

                strCmd = "DELETE FROM REPORTDETAIL WHERE REPORTDETAIL.ID = @ID AND REPORTDETAIL.STAFFID = @STAFFID"

                ' These values are bound as parameters on cmd, the command executed below, while
                ' the admin branch formats the ID into the text and adds none.
                FBDBFunction.AddParam(cmd, "@ID", rpt.ID)
                FBDBFunction.AddParam(cmd, "@STAFFID", rpt.StaffID)

            End If

            ' The inner Try only logs to the trace switch and rethrows; the outer Try does the
            ' rollback and returns the handler.
            Try

                cmd.CommandText = strCmd
                ' Any affected row count above zero counts as deleted, and the filtered non-admin
                ' case gives 0 and False.
                deleted = dbHandler.executeCmd(cmd) > 0

                ' A TaskID of zero or less means no task is linked, so no task is deleted; nor is
                ' one when no report row was deleted.
                If deleted AndAlso rpt.TaskID > 0 Then
                    ' TaskDBLayer.Delete is given the same handler. If it throws, the outer Catch
                    ' rolls back that handler's transaction before rethrowing.
                    TaskDBLayer.Delete(TaskDBLayer.GetByTaskID(rpt.TaskID), dbHandler)
                End If

            Catch ex As Exception
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ReportDetailDBLayer Method: GetAllSharedReports " + ex.Message)
                Throw ex
            End Try

        Catch ex As Exception
            dbHandler.rollbackTransaction()
            Throw ex
        Finally
            ' Finally runs on success and on failure, even when the rollback itself throws, so the
            ' pooled handler is always returned.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler)
        End Try

        Return deleted

    End Function

    ''' <summary>
    ''' An admin gets every report. Anyone else gets the reports whose STAFFID equals id, plus every
    ''' report flagged shared. The result comes from Make, so it is an empty ReportDetails when no
    ''' row matches.
    ''' </summary>
    Public Shared Function GetAllSharedReportsByID(ByVal id As Integer) As ReportDetails

        Dim dir As IDataReader
        Dim rc As ReportDetails

        Dim dbHandler As IDBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler

        Try

            Dim strCmd As String = "SELECT * FROM REPORTDETAIL"

            If Not IsAdmin Then

                strCmd += " WHERE REPORTDETAIL.STAFFID = {0} OR REPORTDETAIL.ISSHARED = {1}"

                ' Because of the OR, a shared report is returned even when another staff member
                ' owns it. BoolToDB is given True in its string form.
                strCmd = String.Format(strCmd, DBFunction.IntToDB(id), DBFunction.BoolToDB(CStr(True)))

            End If

            Try

                ' The reader goes straight to Make, which consumes it row by row.
                dir = dbHandler.executeQry(strCmd)

                rc = Make(dir)

            Catch ex As Exception
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ReportDetailDBLayer Method: GetAllSharedReportsByID " + ex.Message)
                Throw ex
            End Try

        Catch ex As Exception
            dbHandler.rollbackTransaction()
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler)
        End Try

        Return rc

    End Function

    ''' <summary>
    ''' This runs the same query as GetAllSharedReportsByID, filtered on st.ID. st is read only on
    ''' the non-admin path, so an admin call never touches it.
    ''' </summary>
    Public Shared Function GetAllSharedReports(ByVal st As StaffDetails) As ReportDetails

        Dim dir As IDataReader
        Dim rc As ReportDetails

        Dim dbHandler As IDBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler

        Try

            Dim strCmd As String = "SELECT * FROM REPORTDETAIL"

            If Not IsAdmin Then

                strCmd += " WHERE REPORTDETAIL.STAFFID = {0} OR REPORTDETAIL.ISSHARED = {1}"

                strCmd = String.Format(strCmd, DBFunction.IntToDB(st.ID), DBFunction.BoolToDB(CStr(True)))

            End If

            Try

                dir = dbHandler.executeQry(strCmd)

                rc = Make(dir)

            Catch ex As Exception
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ReportDetailDBLayer Method: GetAllSharedReports " + ex.Message)
                Throw ex
            End Try

        Catch ex As Exception
            dbHandler.rollbackTransaction()
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler)
        End Try

        Return rc

    End Function

    ''' <summary>
    ''' Inserts a new report or updates a changed one. It then always saves the report's task on the
    ''' same handler and links the task back when the report has no TaskID yet. It returns True on
    ''' success; otherwise it rolls back the handler's transaction and throws.
    ''' </summary>
    Public Shared Function Save(ByVal obj As ReportDetail) As Boolean

        Dim dbHandler As IDBHandler = DBPoolHandlerFactory.GetInstance().getNewHandler

        Try
            If obj.isNew Then

                Dim r As IDataReader
                Dim strCmd As String

                ' REPORTDETAIL_INSERT is selected from so that it hands back a row. The argument
                ' order must match the procedure, and the update below sends the same values after
                ' the ID.
                strCmd = "SELECT * FROM REPORTDETAIL_INSERT("

                strCmd += DBFunction.StringToDB(obj.RptName, False, True, True) + ","
                strCmd += DBFunction.StringToDB(obj.AutoEmailids, False, True, True) + ","
                strCmd += DBFunction.StringToDB(obj.DocCode, False, True, True) + ","
                strCmd += DBFunction.StringToDB(obj.StaffCode, False, True, True) + ","
                strCmd += DBFunction.IntToDB(obj.StaffID) + ","
                strCmd += DBFunction.BoolToDB(CStr(obj.IsAutoEmail)) + ","
                strCmd += DBFunction.BoolToDB(CStr(obj.IsShared)) + ","
                strCmd += DBFunction.IntToDB(CInt(obj.Frequency)) + ","
                strCmd += DBFunction.IntToDB(obj.SubSectionsInt) + ","
                strCmd += DBFunction.IntToDB(obj.PracSummaryInt) + ","
                strCmd += DBFunction.DateToDB(obj.StartDate) + ","
                strCmd += DBFunction.IntToDB(obj.TaskID)

                strCmd += ")"

                Try

                    r = dbHandler.executeQry(strCmd)

                    ' Column 0 of the returned row becomes the new ID and column 1 the creation
                    ' date. If no row comes back, neither is set and IsDirty is left as it was.
                    If r.Read Then
                        obj.ID = DBFunction.DBToInt(r.Item(0).ToString, False)
                        obj.CreateDate = DBFunction.DBToDate(r.Item(1).ToString)
                        obj.IsDirty = False
                        r.Close()
                    End If
                Catch ex As Exception
                    ' Any error whose message contains NAME, in any letter case, is replaced by a
                    ' duplicate-name error naming obj.RptName. Other errors are logged and
                    ' rethrown unchanged.
                    If InStr(ex.Message, "NAME", CompareMethod.Text) > 0 Then
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ReportDetailDBLayer Method: save " + ex.Message)
                        Dim mess As String
                        mess = String.Format("REPORT NAME: {0} already exists.", obj.RptName)
                        Throw New Exception(mess)
                    End If
                    Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ReportDetailDBLayer Method: save " + ex.Message)
                    Throw ex
                End Try

            ElseIf obj.isDirty Then

                Dim strCmd As String

                strCmd = "EXECUTE PROCEDURE REPORTDETAIL_UPDATE("

                strCmd += DBFunction.IntToDB(obj.ID) + ","
                strCmd += DBFunction.StringToDB(obj.RptName, False, True, True) + ","
                strCmd += DBFunction.StringToDB(obj.AutoEmailids, False, True, True) + ","
                strCmd += DBFunction.StringToDB(obj.DocCode, False, True, True) + ","
                strCmd += DBFunction.StringToDB(obj.StaffCode, False, True, True) + ","
                strCmd += DBFunction.IntToDB(obj.StaffID) + ","
                strCmd += DBFunction.BoolToDB(CStr(obj.IsAutoEmail)) + ","
                strCmd += DBFunction.BoolToDB(CStr(obj.IsShared)) + ","
                strCmd += DBFunction.IntToDB(CInt(obj.Frequency)) + ","
                strCmd += DBFunction.IntToDB(obj.SubSectionsInt) + ","
                strCmd += DBFunction.IntToDB(obj.PracSummaryInt) + ","
                strCmd += DBFunction.DateToDB(obj.StartDate) + ","
                strCmd += DBFunction.IntToDB(obj.TaskID)

                strCmd += ")"

                Try
                    dbHandler.executeCmd(strCmd)
                Catch ex As Exception
                    If InStr(ex.Message, "NAME", CompareMethod.Text) > 0 Then
                        Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ReportDetailDBLayer Method: save " + ex.Message)
                        Dim mess As String
                        mess = String.Format("REPORT DETAIL: {0} already exists.", obj.RptName)
                        Throw New Exception(mess)
                    End If
                    Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: ReportDetailDBLayer Method: save " + ex.Message)
                    Throw ex
                End Try

            End If

            ' New, dirty and unchanged reports all reach this point. The task is rebuilt from the
            ' report and saved on the same handler. If that save fails, the outer Catch rolls back
            ' the handler's transaction.
            Call Task.ReportDetailToTask(obj)
            TaskDBLayer.Save(obj.Tsk, dbHandler)

            ' A TaskID of zero or less means the report is not linked yet, so the ID now in
            ' obj.Tsk.ID is copied to the report and written to its row. For example, a report
            ' with TaskID 0 whose task has ID 15 ends with TASKID 15.
            If obj.TaskID <= 0 Then

                obj.TaskID = obj.Tsk.ID

                Dim strCmd As String
                strCmd = String.Format("UPDATE REPORTDETAIL SET  TASKID = {0} WHERE ID = {1}", _
                    DBFunction.IntToDB(obj.TaskID), DBFunction.IntToDB(obj.ID))
                dbHandler.executeCmd(strCmd)

            End If

        Catch ex As Exception
            dbHandler.rollbackTransaction()
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(dbHandler)
        End Try

        ' This line is reached only when nothing threw, so Save never returns False.
        Return True

    End Function

    ''' <summary>
    ''' Builds one ReportDetail for each row left in the reader. When TASKID is above zero, it also
    ''' fetches the linked task through TaskDBLayer.GetByTaskID.
    ''' </summary>
    Private Shared Function Make(ByVal r As IDataReader) As ReportDetails

        Dim col As New ReportDetails
        Dim obj As ReportDetail

        Do While r.Read
            ' A row whose conversion or task lookup throws is dropped and reading moves on, so the
            ' result can hold fewer items than the query returned.
            Try
                obj = New ReportDetail
                With obj
                    .ID = DBFunction.DBToInt(r.Item("ID"), False)
                    .RptName = DBFunction.DBtoString(r.Item("Name"))
                    .AutoEmailids = DBFunction.DBtoString(r.Item("Emailids"))
                    .DocCode = DBFunction.DBtoString(r.Item("DocCode"))
                    .StaffCode = DBFunction.DBtoString(r.Item("StaffCode"))
                    .StaffID = DBFunction.DBToInt(r.Item("StaffID"), False)
                    .CreateDate = DBFunction.DBToDate(r.Item("CreateDt"))
                    .IsAutoEmail = DBFunction.DBToBool(r.Item("IsEmail"))
                    .IsShared = DBFunction.DBToBool(r.Item("IsShared"))
                    .SubSectionsInt = DBFunction.DBToInt(r.Item("REPORTSUBSECTION"), False)
                    .PracSummaryInt = DBFunction.DBToInt(r.Item("REPORTPRACTICE"), False)
                    ' The stored integer is turned into a string and parsed back as a
                    ' TaskRecurrencePattern, so a stored 3 becomes the pattern whose value is 3.
                    .Frequency = CType([Enum].Parse(GetType(TaskRecurrence.TaskRecurrencePattern), CStr(DBFunction.DBToInt(r.Item("REPORTFREQUENCY"), False))), TaskRecurrence.TaskRecurrencePattern)
                    .StartDate = DBFunction.DBToDate(r.Item("STARTDT"))
                    .TaskID = DBFunction.DBToInt(r.Item("TASKID"), False)
                    If obj.TaskID > 0 Then
                        obj.Tsk = TaskDBLayer.GetByTaskID(obj.TaskID)
                    End If
                    ' IsDirty is cleared after every field is set, so a freshly loaded report
                    ' starts out unchanged.
                    .IsDirty = False
                End With
                col.Add(obj)
            Catch Ex As Exception

            End Try

        Loop

        Return col

    End Function


End Class
