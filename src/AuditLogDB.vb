Imports HWSCommon.ErrorHandler
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Writes login and password events to AUDIT_LOG and reads them back to decide locking, expiry and
''' password reuse. Every check rests on the two-letter event codes that the Log wrappers write,
''' scanned newest first.
''' </summary>
Public Class AuditLogDB

    ''' <summary>
    ''' Inserts one row. The id comes from the GEN_AUDIT_LOG_ID generator and the time from the
    ''' server's CURRENT_TIMESTAMP, so rows order by server time. Any exception is only traced, so a
    ''' failed audit write never reaches the caller, and the pooled handler is freed in Finally
    ''' either way. Every public wrapper passes Nothing for the date and the flag.
    ''' </summary>
    Private Shared Sub Log(ByVal loginId As String, ByVal eventType As String, ByVal val1 As String, ByVal val2 As String, ByVal val3 As String, ByVal valDt As Date?, ByVal logChar As String)
        Const sql As String = "insert into AUDIT_LOG (AUDIT_LOG_ID,LOGIN_NAME,AUDIT_LOG_TIME,AUDIT_LOG_EVENT_TYPE,LOG_VAL_1,LOG_VAL_2,LOG_VAL_3,LOG_DT_1,LOG_BOOL_1) values(GEN_ID(GEN_AUDIT_LOG_ID,1),@LOGIN_NAME,CURRENT_TIMESTAMP,@AUDIT_LOG_EVENT_TYPE,@LOG_VAL_1,@LOG_VAL_2,@LOG_VAL_3,@LOG_DT_1,@LOG_BOOL_1)"
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim cmd As FbCommand = hdlr.getCommand()
            cmd.CommandText = sql
            FBDBFunction.AddParam(cmd, "@LOGIN_NAME", loginId)
            FBDBFunction.AddParam(cmd, "@AUDIT_LOG_EVENT_TYPE", eventType)
            FBDBFunction.AddParam(cmd, "@LOG_VAL_1", val1)
            FBDBFunction.AddParam(cmd, "@LOG_VAL_2", val2)
            FBDBFunction.AddParam(cmd, "@LOG_VAL_3", val3)
            FBDBFunction.AddParam(cmd, "@LOG_DT_1", valDt)
            FBDBFunction.AddParam(cmd, "@LOG_BOOL_1", logChar)

            hdlr.executeCmd(cmd)
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AuditLogDB Method: log " & ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        End Try
    End Sub
    ''' <summary>
    ''' Each public wrapper fixes one event code (ON, OF, PR, PH, PN, LK), and these codes drive the
    ''' checks below and AuditLog.LogType.
    ''' </summary>
    Public Shared Sub LogLogOn(ByVal loginName As String)
        Log(loginName, "ON", Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
    Public Shared Sub LogLogOff(ByVal loginName As String)
        Log(loginName, "OF", Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
    Public Shared Sub LogPasswordMismatch(ByVal loginName As String)
        Log(loginName, "PR", Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The new password goes into LOG_VAL_3, the column that CheckPWHistory compares against later.
    ''' </summary>
    Public Shared Sub LogPasswordChange(ByVal loginName As String, ByVal newPassword As String)
        Log(loginName, "PH", Nothing, Nothing, newPassword, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' changeBy goes into LOG_VAL_1, which AuditLog.LogType appends after "Password Changed By: ".
    ''' </summary>
    Public Shared Sub LogPasswordChange(ByVal loginName As String, ByVal newPassword As String, ByVal changeBy As String)
        Log(loginName, "PH", changeBy, Nothing, newPassword, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The PIN login goes into LOG_VAL_1 under the logged-in user's row.
    ''' </summary>
    Public Shared Sub LogPinUsage(ByVal loggedInName As String, ByVal pinLogin As String)
        Log(loggedInName, "PN", pinLogin, Nothing, Nothing, Nothing, Nothing)
    End Sub
    Public Shared Sub LogLock(ByVal loggedInName As String)
        Log(loggedInName, "LK", Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Looks only at LK and PH rows from the last ten minutes, newest first, and the first match
    ''' decides. An LK row means locked; a PH row means unlocked, because the password was changed
    ''' after any lock. For example, an LK row written five minutes ago with no later PH returns
    ''' True, while once that row is eleven minutes old nothing matches and the result is False. The
    ''' lock therefore lapses after ten minutes.
    ''' </summary>
    Public Shared Function IsUserLocked(ByVal loggedInName As String) As Boolean
        Const sql As String = "select AUDIT_LOG_TIME, AUDIT_LOG_EVENT_TYPE from AUDIT_LOG where LOGIN_NAME = @LOGIN_NAME and (AUDIT_LOG_EVENT_TYPE = 'LK' or AUDIT_LOG_EVENT_TYPE = 'PH') and AUDIT_LOG_TIME > @AUDIT_LOG_TIME order by AUDIT_LOG_TIME DESC"
        Dim hdlr As IDBHandler, cmd As FbCommand, coll As IDataReader, eventType As String
        Dim failCount As Integer = 0
        Dim IsLocked As Boolean = False
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
            cmd = hdlr.getCommand()
            cmd.CommandText = sql
            FBDBFunction.AddParam(cmd, "@LOGIN_NAME", loggedInName)
            FBDBFunction.AddParam(cmd, "@AUDIT_LOG_TIME", Date.Now.AddMinutes(-10))
            ' A query failure is traced and the method returns False.
            coll = hdlr.executeQry(cmd)
            Do While coll.Read()
                eventType = FBDBFunction.DBtoString(coll.Item("AUDIT_LOG_EVENT_TYPE"))
                If eventType = "PH" Then
                    ' if password has been changed after Lock then Return False
                    Exit Do
                ElseIf eventType = "LK" Then
                    IsLocked = True
                    Exit Do
                End If
            Loop
            coll.Close()
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AuditLogDB Method: log " & ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        End Try
        Return IsLocked
    End Function

    ''' <summary>
    ''' Reports whether the user's latest password change is older than the configured number of
    ''' days. A setting of zero or less skips the query and returns False.
    ''' </summary>
    Public Shared Function IsExpired(ByVal loggedInName As String) As Boolean

        Const sql As String = "select first 1 AUDIT_LOG_TIME, AUDIT_LOG_EVENT_TYPE from AUDIT_LOG where LOGIN_NAME = @LOGIN_NAME and AUDIT_LOG_EVENT_TYPE = 'PH' " & _
        " order by AUDIT_LOG_TIME DESC"
        Dim hdlr As IDBHandler, cmd As FbCommand, coll As FbDataReader, pwdChangedOn As Date
        Dim failCount As Integer = 0, expiryCheck As Integer = 0
        Dim Exired As Boolean = False

        expiryCheck = UserPreferences.getInstance().SysPrefItemValue(SysPrefNew.PwdExpiryDueAfterDays, 0)
        If expiryCheck > 0 Then
            Dim expiryDate As Date
            Try
                hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
                cmd = DirectCast(hdlr.getCommand(), FbCommand)
                cmd.CommandText = sql
                FBDBFunction.AddParam(cmd, "@LOGIN_NAME", loggedInName)
                ' Only the newest PH row is read, because of first 1. With a 90-day setting and a
                ' change made 100 days ago, the expiry point lies 10 days in the past, so the
                ' result is True. A user with no PH row at all is never expired.
                coll = DirectCast(hdlr.executeQry(cmd), FbDataReader)
                Do While coll.Read()
                    pwdChangedOn = FBDBFunction.DBToDateTime(coll.Item("AUDIT_LOG_TIME"))
                    expiryDate = pwdChangedOn.AddDays(CDbl(expiryCheck))
                    If expiryDate < Date.Now Then 'if due date < today date
                        Exired = True
                    End If
                Loop
                coll.Close()
            Catch ex As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
                Trace.WriteLineIf(TraceBS.Enabled, "Class: AuditLogDB Method: log " & ex.Message)
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
            End Try
            Return Exired
        End If
        Return False
    End Function

    ''' <summary>
    ''' Locks a user after repeated password errors since their last successful logon. The threshold
    ''' comes from PwdLockAfterFailCount, and a value of zero or less turns the check off.
    ''' </summary>
    Public Shared Function CheckLockUser(ByVal loggedInName As String) As Boolean

        Const sql As String = "select AUDIT_LOG_TIME, AUDIT_LOG_EVENT_TYPE from AUDIT_LOG where LOGIN_NAME = @LOGIN_NAME and AUDIT_LOG_TIME > @AUDIT_LOG_TIME order by AUDIT_LOG_TIME DESC"
        Dim hdlr As IDBHandler, cmd As FbCommand, coll As IDataReader, eventType As String
        Dim failCount As Integer = 0, lockCheck As Integer = 0
        Dim Lock As Boolean = False
        lockCheck = UserPreferences.getInstance().SysPrefItemValue(SysPrefNew.PwdLockAfterFailCount, 0)
        If lockCheck > 0 Then

            Try
                hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
                cmd = hdlr.getCommand()
                cmd.CommandText = sql
                FBDBFunction.AddParam(cmd, "@LOGIN_NAME", loggedInName)
                ' Only the last month's rows count, newest first.
                FBDBFunction.AddParam(cmd, "@AUDIT_LOG_TIME", Date.Now.AddMonths(-1))
                coll = hdlr.executeQry(cmd)
                ' Rows are walked back in time. A logon (ON) stops the count, each PR adds one,
                ' and other codes neither count nor stop the walk. With a threshold of 3, the
                ' newest rows PR, PR, PR reach 3 on the third row. PR, ON, PR stops at ON with a
                ' count of 1 and returns False.
                Do While coll.Read()
                    eventType = FBDBFunction.DBtoString(coll.Item("AUDIT_LOG_EVENT_TYPE"))
                    If eventType = "ON" Then
                        Exit Do
                    ElseIf eventType = "PR" Then
                        failCount = failCount + 1
                    End If
                    ' The check runs after every row, so a threshold of 1 locks on the first PR.
                    ' Writing LK here is what makes IsUserLocked report True for the next ten
                    ' minutes.
                    If failCount >= lockCheck Then
                        LogLock(loggedInName)
                        Lock = True
                        Exit Do
                    End If
                Loop
                coll.Close()
            Catch ex As Exception
                Trace.WriteLineIf(TraceBS.Enabled, "Class: AuditLogDB Method: log " & ex.Message)
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
            End Try


            Return Lock


        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when the new password differs from LOG_VAL_3 in each of the user's last
    ''' checkLast PH rows. A checkLast of 0 accepts the password without querying. With checkLast 3,
    ''' only the three newest changes are compared, and a match in the fourth-newest is allowed.
    ''' </summary>
    Public Shared Function CheckPWHistory(ByVal loggedInName As String, ByVal newPassword As String, ByVal checkLast As Integer) As Boolean

        If checkLast = 0 Then Return True
        Dim sql As String = "select first " & checkLast & " * from AUDIT_LOG where AUDIT_LOG_EVENT_TYPE = 'PH' and LOGIN_NAME = @LOGIN_NAME order by AUDIT_LOG_TIME DESC"
        Dim hdlr As IDBHandler, cmd As FbCommand, coll As IDataReader
        Dim failCount As Integer = 0
        Dim repeation As Boolean = False
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
            cmd = hdlr.getCommand()
            cmd.CommandText = sql
            FBDBFunction.AddParam(cmd, "@LOGIN_NAME", loggedInName)

            coll = hdlr.executeQry(cmd)
            Do While coll.Read()
                If coll.Item("LOG_VAL_3").ToString = newPassword Then
                    repeation = True
                End If
                failCount = failCount + 1
            Loop
            coll.Close()
        Catch ex As Exception
            ' A query failure counts as a repeat, so the password is rejected rather than
            ' accepted.
            repeation = True
            Trace.WriteLineIf(TraceBS.Enabled, "Class: AuditLogDB Method: log " & ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        End Try
        Return Not repeation
    End Function
    ''' <summary>
    ''' Copies every AUDIT_LOG column into an AuditLog. The reader must expose all of these columns,
    ''' as the select * in GetLog does.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As AuditLog, ByVal reader As IDataReader)
        item.Name = FBDBFunction.DBtoString(reader.Item("LOGIN_NAME"))
        item.LogTime = FBDBFunction.DBToDateTime(reader.Item("AUDIT_LOG_TIME"))
        item.LogTypeCode = FBDBFunction.DBtoString(reader.Item("AUDIT_LOG_EVENT_TYPE"))
        item.Val1 = FBDBFunction.DBtoString(reader.Item("LOG_VAL_1"))
        item.Val2 = FBDBFunction.DBtoString(reader.Item("LOG_VAL_2"))
        item.Val3 = FBDBFunction.DBtoString(reader.Item("LOG_VAL_3"))
        item.DT = FBDBFunction.DBToNullTimestamp(reader.Item("LOG_DT_1"))
        item.Val = FBDBFunction.DBToBool(reader.Item("LOG_BOOL_1"))
    End Sub

    ''' <summary>
    ''' Runs the given SQL and builds one AuditLog per row. When the caller supplies a handler, that
    ''' handler is used and not freed here; otherwise one is taken from the pool and freed after
    ''' reading. On error, the local handler is freed with True and the exception is rethrown,
    ''' unlike the Log methods, which swallow errors.
    ''' </summary>
    Public Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As List(Of AuditLog)
        Dim localHandler As IDBHandler = Nothing
        Dim list As List(Of AuditLog) = New List(Of AuditLog)
        Dim item As AuditLog = Nothing
        If hdlr Is Nothing Then
            localHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
            hdlr = localHandler
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            While reader.Read()
                item = New AuditLog
                SetData(item, reader)
                list.Add(item)
            End While
            reader.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandler, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandler, True)
            Throw
        End Try

        Return list

    End Function

    ''' <summary>
    ''' The string bounds are converted to dates before any query runs, so an unparsable string
    ''' throws at that point. Both bounds are inclusive, and each is turned into an SQL literal by
    ''' DateTimeNullToDB.
    ''' </summary>
    Public Shared Function GetLog(ByVal frmDate As String, ByVal toDate As String) As List(Of AuditLog)
        Dim sql As String
        sql = "select * from AUDIT_LOG where AUDIT_LOG_TIME >= " & _
            FBDBFunction.DateTimeNullToDB(CType(frmDate, Date?)) & _
            " and AUDIT_LOG_TIME <= " & _
            FBDBFunction.DateTimeNullToDB(CType(toDate, Date?))
        Return GetCollection(sql)
    End Function
End Class
