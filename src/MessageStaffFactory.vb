' Reads and updates the per-staff state of internal messages and the table of current logins, and
' holds a small action item with a bindable list of such items. Each shared method in
' MessageStaffFactory builds one SQL string from its arguments and takes a handler from
' DBPoolHandlerFactory. It then runs a query, a command or a table fetch, copies the rows into a
' Collection, ArrayList, DataTable or single value, and returns the handler to the pool in its
' Finally block. A failure is rethrown as a plain Exception with a fixed message, so callers never
' see the database error text, which most methods write to the trace first. MIMSAction values are
' filled through Friend setters and kept in MIMSActions.
Imports System.ComponentModel
Imports HWSCommon

Public Class MessageStaffFactory
    ''' <summary>
    ''' The private constructor means nobody can create an instance, so every member is reached
    ''' through the class name.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Returns the current_ip of each current_login row as a string, in reader order, keeping
    ''' duplicates. An empty table gives an empty Collection, and a VB Collection is indexed from 1.
    ''' </summary>
    Public Shared Function getAllLogIP() As Collection

        Dim SQL As String
        Dim objResultSet As IDataReader
        Dim objDBhandler As HWSCommon.IDBHandler
        Dim coll As New Collection
        SQL = "select current_ip from current_login"

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objResultSet = objDBhandler.executeQry(SQL)
            While objResultSet.Read
                ' ToString is applied before DBtoString, so a database null reaches DBtoString as
                ' an empty string and not as DBNull.
                coll.Add(HWSCommon.dbfunction.DBtoString(objResultSet.Item("current_ip").ToString))
            End While

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getalllogip " & ex.Message)
            ' The new exception is built from a message only, not wrapped around ex. The trace
            ' line above is the only record of the cause.
            Throw New System.Exception("Could not get online IPs! (MessageStaffFactory)")
        Finally
            ' Finally runs on success and on failure, so the pooled handler goes back to the pool
            ' whichever way the method leaves.
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return coll

    End Function

    ''' <summary>
    ''' True when at least one current login belongs to a login_detail row with this staff code.
    ''' Only the first Read is checked, so one matching session or five give the same result.
    ''' </summary>
    Public Shared Function getCurrentUserbyCode(ByVal code As String) As Boolean

        Dim SQL As String
        Dim objResultSet As IDataReader
        Dim objDBhandler As HWSCommon.IDBHandler
        Dim x As Boolean
        SQL = "select * from current_login,login_detail where current_login.current_login_name = login_detail.login_name and login_detail.login_staff_code = " & HWSCommon.dbfunction.StringToDB(code)

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objResultSet = objDBhandler.executeQry(SQL)
            ' A Nothing reader means no login, and the Finally block still frees the handler
            ' before False is returned.
            If objResultSet Is Nothing Then
                Return False
            End If

            ' Read returns True if a first row exists, so x holds whether any match was found. No
            ' row is read any further.
            x = objResultSet.Read
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getcurrentuserbycode " & ex.Message)
            Throw New System.Exception("Could not get current user! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return x
    End Function

    ''' <summary>
    ''' Builds a CurrentLogin for every login except the given endpoint. For example, with logins
    ''' (A,5000), (A,5001) and (B,5000), a call with ip A and port 5000 returns the last two.
    ''' </summary>
    Public Shared Function getRemainingLogIP(ByVal ip As String, ByVal port As Integer) As ArrayList

        Dim SQL As String
        Dim objResultSet As IDataReader
        Dim objDBhandler As HWSCommon.IDBHandler
        Dim coll As New ArrayList
        Dim x As CurrentLogin
        ' A row is dropped only if both its IP and its port equal the given ones. A row with a
        ' different IP but the same port is still returned, so only the given IP-port pair is
        ' left out.
        SQL = "select current_ip,current_port from current_login where not (current_ip=" & HWSCommon.dbfunction.StringToDB(ip) & " and current_port= " & port & ")"

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objResultSet = objDBhandler.executeQry(SQL)
            While objResultSet.Read
                x = New CurrentLogin
                x.IP = HWSCommon.dbfunction.DBtoString(objResultSet.Item("current_ip").ToString)
                ' DBToInt gets the reader and a column name, not a value already read, so it does
                ' its own reading of current_port.
                x.PORT = HWSCommon.dbfunction.DBToInt(objResultSet, "current_port")
                coll.Add(x)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getremaininglogip " & ex.Message)
            Throw New System.Exception("Could not get remaining IPs! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return coll

    End Function

    ''' <summary>
    ''' Returns one CurrentLogin per session of this staff member, found by joining current_login to
    ''' login_detail on the login name. A staff member logged in twice gives two entries, and one
    ''' not logged in gives an empty Collection.
    ''' </summary>
    Public Shared Function getOnlineIPbyStaffID(ByVal s_id As Integer) As Collection

        Dim SQL As String
        Dim objDBhandler As HWSCommon.IDBHandler
        Dim objResultSet As IDataReader
        Dim coll As New Collection
        Dim obj As CurrentLogin

        SQL = "select current_ip,current_port from current_login, login_detail "
        ' The staff id is written into the SQL between quotes, as a string literal, and not as a
        ' bare number.
        SQL = SQL + "where current_login.current_login_name = login_detail.login_name and login_detail.login_staff_id = '" & s_id & "'"


        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objResultSet = objDBhandler.executeQry(SQL)
            While objResultSet.Read
                obj = New CurrentLogin
                ' This method hands the raw column object to DBtoString, whereas getAllLogIP
                ' converts it with ToString first.
                obj.IP = HWSCommon.dbfunction.DBtoString(objResultSet.Item("current_ip"))
                obj.PORT = HWSCommon.dbfunction.DBToInt(objResultSet, "current_port")
                coll.Add(obj)
            End While
        Catch ex As Exception
            ' This method does not write the cause to the trace before rethrowing, unlike the
            ' other methods in the class.
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Throw New System.Exception("Could not get online IP! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return coll

    End Function

    ''' <summary>
    ''' Returns the staff_id of every message_staff row for this message id, one string per
    ''' recipient.
    ''' </summary>
    Public Shared Function getRecipientsbyMsgID(ByVal m_id As Integer) As Collection

        Dim SQL As String
        Dim objResultSet As IDataReader
        Dim objDBhandler As HWSCommon.IDBHandler
        Dim coll As New Collection

        SQL = "select staff_id from message_staff where message_id = " & m_id
        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objResultSet = objDBhandler.executeQry(SQL)
            While objResultSet.Read
                coll.Add(HWSCommon.dbfunction.DBtoString(objResultSet.Item("staff_id").ToString))
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getRecipientsbymsgid " & ex.Message)
            Throw New System.Exception("Could not get recipients of message! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Counts the message_staff rows that belong, through staff and login_detail, to this login
    ''' name and are neither archived nor deleted. The Integer count is turned into a String on
    ''' assignment, so three such rows give "3".
    ''' </summary>
    Public Shared Function getTotalMessages(ByVal user As String) As String

        Dim SQL As String
        Dim objResultSet As IDataReader
        Dim objDBhandler As HWSCommon.IDBHandler
        Dim count As String
        SQL = "select count(message_id) from message_staff, staff, login_detail where message_staff.staff_id = staff.staff_id  and staff.staff_id = login_detail.login_staff_id and login_detail.login_name = " & HWSCommon.dbfunction.StringToDB(user) & " and message_staff.message_archived = '0' and message_staff.message_deleted = '0'"

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objResultSet = objDBhandler.executeQry(SQL)
            While objResultSet.Read
                ' An aggregate with no GROUP BY returns exactly one row, so this loop body runs
                ' once.
                count = objResultSet.GetInt32(0)
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getTotalMessage " & ex.Message)
            Throw New System.Exception("Could not get total messages! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return count
    End Function

    ''' <summary>
    ''' The same count as getTotalMessages, limited to rows whose message_read_date_time is still
    ''' null. For example, with five live messages of which two were opened, it returns "3".
    ''' </summary>
    Public Shared Function getUnreadMessages(ByVal user As String) As String
        Dim SQL As String
        Dim objResultSet As IDataReader
        Dim objDBhandler As HWSCommon.IDBHandler
        Dim count As String
        SQL = "select count(message_id) from message_staff, staff,  login_detail where message_staff.staff_id = staff.staff_id  and staff.staff_id = login_detail.login_staff_id and login_detail.login_name = " & HWSCommon.dbfunction.StringToDB(user) & " and message_staff.message_archived = '0' and message_staff.message_deleted = '0' and message_staff.message_read_date_time is null"

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objResultSet = objDBhandler.executeQry(SQL)

            While objResultSet.Read
                count = objResultSet.GetInt32(0)
            End While

        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getUnreadMessages " & ex.Message)
            Throw New System.Exception("Could not get unread messages! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return count
    End Function

    ''' <summary>
    ''' Runs the stored procedure UPDATE_MES_ARC for one staff member and one message. s_id 12 and
    ''' m_id 40 give "execute procedure UPDATE_MES_ARC(12,40)". The function declares no return
    ''' type, so it returns Object, and Nothing here.
    ''' </summary>
    Public Shared Function archiveMessage(ByVal s_id As Integer, ByVal m_id As Integer)
        Dim SQL As String


        SQL = "execute procedure UPDATE_MES_ARC("
        SQL = SQL & s_id & ","
        SQL = SQL & m_id & ")"
        Dim objDBhandler As HWSCommon.IDBHandler
        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            ' executeCmd runs a statement that returns no rows, so whatever the procedure changes
            ' stays on the database side.
            objDBhandler.executeCmd(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: archieve " & ex.Message)
            Throw New System.Exception("Could not archive message! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as archiveMessage, calling UPDATE_MES_UNARC with the staff id first and the
    ''' message id second.
    ''' </summary>
    Public Shared Function unArchiveMessage(ByVal s_id As Integer, ByVal m_id As Integer)
        Dim SQL As String
        SQL = "execute procedure UPDATE_MES_UNARC("
        SQL = SQL & s_id & ","
        SQL = SQL & m_id & ")"

        Dim objDBhandler As HWSCommon.IDBHandler
        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objDBhandler.executeCmd(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: unarchieve " & ex.Message)
            Throw New System.Exception("Could not unarchive message! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
    End Function

    ''' <summary>
    ''' Runs UPDATE_MES_REP with the staff id and message id. The argument order matches the other
    ''' state-change methods.
    ''' </summary>
    Public Shared Function markAsReadMessage(ByVal s_id As Integer, ByVal m_id As Integer)
        Dim SQL As String

        SQL = "execute procedure UPDATE_MES_REP("
        SQL = SQL & s_id & ","
        SQL = SQL & m_id & ")"

        Dim objDBhandler As HWSCommon.IDBHandler
        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objDBhandler.executeCmd(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: markread " & ex.Message)
            Throw New System.Exception("Could not mark message as read! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
    End Function

    ''' <summary>
    ''' Runs UPDATE_MES_UNREAD for the staff id and message id. This presumably undoes what
    ''' markAsReadMessage records, and that depends entirely on the procedure.
    ''' </summary>
    Public Shared Function markAsUnReadMessage(ByVal s_id As Integer, ByVal m_id As Integer)
        Dim SQL As String

        SQL = "execute procedure UPDATE_MES_UNREAD("
        SQL = SQL & s_id & ","
        SQL = SQL & m_id & ")"

        Dim objDBhandler As HWSCommon.IDBHandler
        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objDBhandler.executeCmd(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: markasunread " & ex.Message)
            Throw New System.Exception("Could not mark message as unread! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
    End Function

    ''' <summary>
    ''' Runs UPDATE_MES_DELETE for the pair. Since the message lists filter on message_deleted =
    ''' '0', whatever this procedure sets decides whether the message still shows.
    ''' </summary>
    Public Shared Function deleteMessage(ByVal s_id As Integer, ByVal m_id As Integer)
        Dim SQL As String

        SQL = "execute procedure UPDATE_MES_DELETE("
        SQL = SQL & s_id & ","
        SQL = SQL & m_id & ")"

        Dim objDBhandler As HWSCommon.IDBHandler
        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objDBhandler.executeCmd(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: delete " & ex.Message)
            Throw New System.Exception("Could not delete message! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the login_staff_id for a staff code. DISTINCT folds repeated ids into one. If
    ''' several ids still come back, the last row read wins, and no row leaves the Integer default
    ''' of 0.
    ''' </summary>
    Public Shared Function getStaffIDbyCode(ByVal code As String) As Integer

        Dim SQL As String
        Dim objDBhandler As HWSCommon.IDBHandler
        Dim objResultSet As IDataReader
        Dim result As Integer
        SQL = "select distinct(login_staff_id) from login_detail where login_detail.LOGIN_STAFF_CODE = " & HWSCommon.dbfunction.StringToDB(code)

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            objResultSet = objDBhandler.executeQry(SQL)
            While objResultSet.Read
                ' Item returns an Object, which is converted to Integer as it is assigned to
                ' result.
                result = objResultSet.Item("login_staff_id")
            End While
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getstaffidbycode " & ex.Message)
            Throw New System.Exception("Could not get staff ID from code! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return result
    End Function


    ''' <summary>
    ''' Returns every column of internal_message for one message id as a DataTable. The empty table
    ''' made on the declaration line is replaced by the table getDataTable returns.
    ''' </summary>
    Public Shared Function getMessagesbyID(ByVal id As Integer) As DataTable

        Dim objDBhandler As HWSCommon.IDBHandler
        Dim coll As New DataTable
        Dim SQL As String
        SQL = "select * from internal_message where message_id = " & HWSCommon.dbfunction.IntToDB(id)
        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            coll = objDBhandler.getDataTable(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getmessagesbylogin " & ex.Message)
            Throw New System.Exception("Could not get total messages to display! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return coll

    End Function

    ''' <summary>
    ''' Returns one row per recipient of every message that this staff id holds unarchived and
    ''' undeleted. EXISTS chooses the messages, while the join on ms1 brings back all of their
    ''' recipients, so a message sent to three staff gives three rows. The name argument does not
    ''' enter the SQL.
    ''' </summary>
    Public Shared Function getMessagesbyLogin(ByVal name As String, ByVal id As Integer) As DataTable

        Dim objDBhandler As HWSCommon.IDBHandler
        Dim coll As New DataTable
        Dim SQL As String

        SQL = "select "
        SQL = SQL & "im1.message_subject, "
        SQL = SQL & "im1.message_content, "
        SQL = SQL & "im1.message_importance, "
        SQL = SQL & "im1.message_id, "
        SQL = SQL & "im1.message_date, "
        SQL = SQL & "im1.message_time, "
        SQL = SQL & "im1.message_from, "
        SQL = SQL & "ms1.staff_id, "
        SQL = SQL & "ms1.message_read_date_time, "
        SQL = SQL & "staff.staff_code, "
        SQL = SQL & "im1.MESSAGE_REPLY_OF, "
        SQL = SQL & "patient.patient_id,"
        SQL = SQL & "patient.patient_title,"
        SQL = SQL & "patient.patient_fname,"
        SQL = SQL & "patient.patient_lname,"
        SQL = SQL & "patient.patient_mi "
        ' The left join keeps messages with no patient and gives them null patient columns. The
        ' inner joins drop any recipient row whose staff_id has no staff record.
        SQL = SQL & "from internal_message im1 join message_staff ms1 on im1.message_id = ms1.MESSAGE_ID join staff on ms1.staff_id = staff.staff_id left join  patient on patient.PATIENT_ID = im1.patient_id "
        SQL = SQL & " where "
        SQL = SQL & "exists "
        SQL = SQL & "(select * from message_staff ms where "
        SQL = SQL & "ms.message_id = ms1.message_id and "
        ' Only the subquery on ms is limited to the given staff id. The outer alias ms1 stays free
        ' so that the other recipients' rows come through.
        SQL = SQL & "ms.staff_id = '" & id & "' and "
        SQL = SQL & "ms.message_archived = '0' and "
        SQL = SQL & "ms.message_deleted = '0' ) "

        ' Ordering by message_id keeps the recipient rows of one message next to each other, which
        ' lets a reader group them by watching for the id to change.
        SQL = SQL & " order by im1.message_id"

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            coll = objDBhandler.getDataTable(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getmessagesbylogin " & ex.Message)
            Throw New System.Exception("Could not get total messages to display! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return coll

    End Function

    ''' <summary>
    ''' Like getMessagesbyLogin, but a message qualifies only while the given staff member's own row
    ''' is still unread.
    ''' </summary>
    Public Shared Function getNewMessagesbyLogin(ByVal name As String, ByVal id As Integer) As DataTable

        Dim objDBhandler As HWSCommon.IDBHandler
        Dim coll As New DataTable
        Dim SQL As String

        SQL = "select "
        SQL = SQL & "im1.message_subject, "
        SQL = SQL & "im1.message_content, "
        SQL = SQL & "im1.message_importance, "
        SQL = SQL & "im1.message_id, "
        SQL = SQL & "im1.message_date, "
        SQL = SQL & "im1.message_time, "
        SQL = SQL & "im1.message_from, "
        SQL = SQL & "ms1.staff_id, "
        SQL = SQL & "ms1.message_read_date_time, "
        SQL = SQL & "staff.staff_code, "
        SQL = SQL & "im1.MESSAGE_REPLY_OF, "
        SQL = SQL & "patient.patient_id,"
        SQL = SQL & "patient.patient_title,"
        SQL = SQL & "patient.patient_fname,"
        SQL = SQL & "patient.patient_lname,"
        SQL = SQL & "patient.patient_mi "
        SQL = SQL & "from internal_message im1 join message_staff ms1 on im1.message_id = ms1.MESSAGE_ID join staff on ms1.staff_id = staff.staff_id left join  patient on patient.PATIENT_ID = im1.patient_id "
        SQL = SQL & " where "
        SQL = SQL & "exists "
        SQL = SQL & "(select * from message_staff ms where "
        SQL = SQL & "ms.message_id = ms1.message_id and "
        SQL = SQL & "ms.staff_id = '" & id & "' and "
        SQL = SQL & "ms.message_archived = '0' and "
        SQL = SQL & "ms.message_deleted = '0' and "
        ' The read test is on ms, the caller's row, not on ms1, so the other recipients' rows come
        ' back whatever their own read state is.
        SQL = SQL & "ms.message_read_date_time is null) "
        SQL = SQL & " order by im1.message_id"

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            coll = objDBhandler.getDataTable(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getNewMessagebylogin " & ex.Message)
            Throw New System.Exception("Could not get new messages to display! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return coll

    End Function

    ''' <summary>
    ''' Same shape as getMessagesbyLogin, but a message qualifies when the given staff member's row
    ''' is archived ('1') and not deleted.
    ''' </summary>
    Public Shared Function getArchivedMessagesbyLogin(ByVal name As String, ByVal id As Integer) As DataTable

        Dim objDBhandler As HWSCommon.IDBHandler
        Dim coll As New DataTable
        Dim SQL As String

        SQL = "select "
        SQL = SQL & "im1.message_subject, "
        SQL = SQL & "im1.message_content, "
        SQL = SQL & "im1.message_importance, "
        SQL = SQL & "im1.message_id, "
        SQL = SQL & "im1.message_date, "
        SQL = SQL & "im1.message_time, "
        SQL = SQL & "im1.message_from, "
        SQL = SQL & "ms1.staff_id, "
        SQL = SQL & "ms1.message_read_date_time, "
        SQL = SQL & "staff.staff_code, "
        SQL = SQL & "im1.MESSAGE_REPLY_OF, "
        SQL = SQL & "patient.patient_id,"
        SQL = SQL & "patient.patient_title,"
        SQL = SQL & "patient.patient_fname,"
        SQL = SQL & "patient.patient_lname,"
        SQL = SQL & "patient.patient_mi "
        SQL = SQL & "from internal_message im1 join message_staff ms1 on im1.message_id = ms1.MESSAGE_ID join staff on ms1.staff_id = staff.staff_id left join  patient on patient.PATIENT_ID = im1.patient_id "
        SQL = SQL & " where "
        SQL = SQL & "exists "
        SQL = SQL & "(select * from message_staff ms where "
        SQL = SQL & "ms.message_id = ms1.message_id and "
        SQL = SQL & "ms.staff_id = '" & id & "' and "
        SQL = SQL & "ms.message_archived = '1' and "
        SQL = SQL & "ms.message_deleted = '0' ) "
        SQL = SQL & " order by im1.message_id"

        Try
            objDBhandler = DBPoolHandlerFactory.getInstance.getNewHandler
            coll = objDBhandler.getDataTable(SQL)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MessageStaffFactory Method: getArchievedMessage " & ex.Message)
            Throw New System.Exception("Could not get archived messages to display! (MessageStaffFactory)")
        Finally
            DBPoolHandlerFactory.getInstance().freeDBHandler(objDBhandler)
        End Try
        Return coll

    End Function

End Class

''' <summary>
''' An action code and its text. Both can be read publicly but are set only within the assembly,
''' through setCode and setText.
''' </summary>
Public Class MIMSAction
    Private mvarActionCode As Integer
    Private mvarActionText As String


    Public ReadOnly Property ActionCode() As Integer
        Get
            Return mvarActionCode
        End Get
    End Property

    Public ReadOnly Property ActionText() As String
        Get
            Return mvarActionText
        End Get
    End Property

    ''' <summary>
    ''' Friend access lets only code in the same assembly change the code once the object is handed
    ''' out.
    ''' </summary>
    Friend Sub setCode(ByVal i As Integer)
        mvarActionCode = i
    End Sub
    Friend Sub setText(ByVal str As String)
        mvarActionText = str
    End Sub

End Class

''' <summary>
''' Defines the binding list for containing MIMS actions.
''' </summary>
Public Class MIMSActions
    Inherits BindingListAdapter
    ''' <summary>
    ''' Accessor Method (C#  Indexer)
    ''' </summary>
    ''' <param name="index">Index in the BindingslList</param>
    ''' <returns>MIMSAction at index</returns>
    Default Public Property Item(ByVal index As Integer) As MIMSAction
        Get
            ' The stored element is cast to MIMSAction, so an element of another type throws
            ' InvalidCastException here.
            Return CType(Me.List(index), MIMSAction)
        End Get
        Set(ByVal Value As MIMSAction)
            Me.List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates an action with code 0 and no text, appends it through Add, and returns it so the
    ''' caller can fill it in.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim ia As MIMSAction = New MIMSAction()
        Me.Add(ia)
        Return ia
    End Function
    ''' <summary>
    ''' Add method for adding into binding list
    ''' </summary>
    ''' <param name="ia">MIMSAction instance to add</param>
    Public Sub Add(ByVal ia As MIMSAction)
        Me.List.Add(ia)
    End Sub

    ''' <summary>
    ''' The base class handles the insert before the per-item handlers are attached, so handlers are
    ''' attached only to items already in the list.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal Value As Object)
        MyBase.OnInsertComplete(index, Value)
        Me.addHandlers(CType(Value, MIMSAction))
    End Sub

    ''' <summary>
    ''' The handlers are detached before the base class handles the removal, which is the reverse of
    ''' the insert order.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal Value As Object)
        Me.removeHandlers(CType(Value, MIMSAction))
        MyBase.OnRemoveComplete(index, Value)
    End Sub

    Private Sub addHandlers(ByVal ia As MIMSAction)
    End Sub
    Private Sub removeHandlers(ByVal ia As MIMSAction)
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Raises ItemChanged at the sender's position. IndexOf returns -1 when the sender is not
        ' in the list.
        Me.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
        ' Removing by object takes out the first element equal to sender, and the removal path
        ' then runs OnRemoveComplete, which detaches the handlers.
        Me.List.Remove(sender)
    End Sub

End Class
