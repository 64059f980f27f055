Imports HWSCommon

Public Class LoginFactory
    ''' <summary>
    ''' Reads only the first column of the first row of SHOWPWD and converts it with
    ''' DBFunction.DBToInt, so a stored 1 gives True and 0 gives False. If the table has no rows, or
    ''' the query throws, the function ends without a Return. VB then returns the Boolean default,
    ''' False. An exception here is traced and swallowed, not rethrown.
    ''' </summary>
    Public Shared Function ShowLoginDet() As Boolean
        Dim mhdlr As IDBHandler
        Dim sql As String = "select * from SHOWPWD"
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            ' Only the first row is considered; any further rows in the table are ignored.
            If reader.Read() Then
                Return DBFunction.DBToInt(CType(reader(0).ToString, Object)) > 0
            End If
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: ShowLoginDet " & excpt.Message)
        Finally
            ' The Finally block releases the handler on every path, including the early Return
            ' inside the If above.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as ShowLoginDet but reads the DEMOINSERT table. A positive first column
    ''' gives True; an empty table or a swallowed exception gives False.
    ''' </summary>
    Public Shared Function InsertDemoOption() As Boolean
        Dim mhdlr As IDBHandler
        Dim sql As String = "select * from DEMOINSERT"
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            If reader.Read() Then
                Return DBFunction.DBToInt(CType(reader(0).ToString, Object)) > 0
            End If
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: ShowLoginDet " & excpt.Message)
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
    End Function

    ''' <summary>
    ''' Builds one Login per login_detail row whose login_name matches. A name with no rows yields
    ''' an empty Collection, not Nothing. Any failure is rethrown as a generic exception, and the
    ''' original message goes only to the trace.
    ''' </summary>
    Public Shared Function getLoginDetailsbyName(ByVal mname As String) As Collection
        Dim mhdlr As IDBHandler
        Dim l As Login
        Dim coll As New Collection
        ' The name goes through DBFunction.StringToDB before it is concatenated into the query
        ' text.
        Dim sql As String = "select * from login_detail where login_name = " & DBFunction.StringToDB(mname)

        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                l = New Login(CType(reader("login_id"), Integer))
                setLoginDetails(reader, l)
                ' Clearing the dirty state after the property copy marks a freshly loaded Login as
                ' clean. saveLogin then skips its update branch unless the caller changes
                ' something.
                l.clearDirty()
                coll.Add(l)
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getLoginDetailsbyName " & excpt.Message)
            Throw New Exception("Could not get Login details by name! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try

        Return coll
    End Function

    ''' <summary>
    ''' The result is assigned through the function name on each row, so with several matches the
    ''' last row's code wins. With no match the String default, Nothing, is returned.
    ''' </summary>
    Public Shared Function getStaffCodebyLoginID(ByVal id As Integer) As String
        Dim mhdlr As IDBHandler
        Dim sql As String = "select LOGIN_STAFF_CODE from login_detail where LOGIN_ID = " & id
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                getStaffCodebyLoginID = DBFunction.DBtoString(reader("LOGIN_STAFF_CODE"))
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getStaffCodebyLoginID " & excpt.Message)
            Throw New Exception("Could not get staff code by login! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
    End Function

    ''' <summary>
    ''' Returns the distinct LOGIN_STAFF_ID values of logins whose status is "A", added to the
    ''' Collection as raw reader values. Unlike getAllAdminLogins, this query does not filter on
    ''' login_active, so soft-deleted admin logins still contribute IDs.
    ''' </summary>
    Public Shared Function getAdminIDs() As Collection
        Dim mhdlr As IDBHandler
        Dim coll As New Collection
        Dim sql As String = "select distinct LOGIN_STAFF_ID from login_detail where LOGIN_STATUS = " & DBFunction.StringToDB("A")
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                coll.Add(reader("LOGIN_STAFF_ID"))
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getAdminIDs " & excpt.Message)
            Throw New Exception("Could not get Admin StaffIDs! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Returns logins that are not soft-deleted (login_active '2', as set by deleteLoginbyID) and
    ''' whose staff row is not flagged deleted. The inner join also drops logins with no matching
    ''' staff row. A NULL STAFF_DELETED counts as not deleted.
    ''' </summary>
    Public Shared Function getAllLogin() As Collection
        Dim mhdlr As IDBHandler
        Dim l As Login
        Dim coll As New Collection

        Dim sql As String = "select login_detail.* from login_detail,staff where  login_active <> '2' and staff.STAFF_ID = login_detail.login_staff_id and (STAFF_DELETED is null or STAFF_DELETED = '0')"
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                l = New Login(CType(reader("login_id"), Integer))
                setLoginDetails(reader, l)
                l.clearDirty()
                coll.Add(l)
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getAllLogin " & excpt.Message)
            Throw New Exception("Could not get all Logins! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Returns every login_detail row, including those soft-deleted with login_active '2', with no
    ''' staff join.
    ''' </summary>
    Public Shared Function getAllLoginIncDeleted() As Collection
        Dim mhdlr As IDBHandler
        Dim l As Login
        Dim coll As New Collection

        'includes deleted logins
        Dim sql As String = "select * from login_detail "
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                l = New Login(CType(reader("login_id"), Integer))
                setLoginDetails(reader, l)
                l.clearDirty()
                coll.Add(l)
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getAllLogin " & excpt.Message)
            Throw New Exception("Could not get all Logins! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Returns a typed LoginCollection without soft-deleted or status 'A' logins. Under SQL
    ''' comparison rules a NULL login_active or LOGIN_STATUS makes the condition unknown, so such
    ''' rows are excluded as well.
    ''' </summary>
    Public Shared Function getAllLoginCollectionNoAdmins() As LoginCollection
        Dim mhdlr As IDBHandler
        Dim l As Login
        Dim coll As New LoginCollection

        Dim sql As String = "select * from login_detail where login_active <> '2' and LOGIN_STATUS <> 'A'"
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                l = New Login(CType(reader("login_id"), Integer))
                setLoginDetails(reader, l)
                l.clearDirty()
                coll.Add(l)
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getAllLogin " & excpt.Message)
            Throw New Exception("Could not get all Logins! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Returns every login except the given ID, soft-deleted ones included. An ID that does not
    ''' exist simply returns all rows.
    ''' </summary>
    Public Shared Function getAllLoginExcept(ByVal id As Integer) As LoginCollection
        Dim mhdlr As IDBHandler
        Dim l As Login
        Dim coll As New LoginCollection

        Dim sql As String = "select * from login_detail where login_id <> " & id
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                l = New Login(CType(reader("login_id"), Integer))
                setLoginDetails(reader, l)
                l.clearDirty()
                coll.Add(l)
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getAllLogin " & excpt.Message)
            Throw New Exception("Could not get all Logins! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Same as getAllLoginExcept but also drops rows with login_active '2'.
    ''' </summary>
    Public Shared Function getAllActiveLoginExcept(ByVal id As Integer) As LoginCollection
        Dim mhdlr As IDBHandler
        Dim l As Login
        Dim coll As New LoginCollection

        Dim sql As String = "select * from login_detail where login_active <> '2' and login_id <> " & id
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                l = New Login(CType(reader("login_id"), Integer))
                setLoginDetails(reader, l)
                l.clearDirty()
                coll.Add(l)
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getAllLogin " & excpt.Message)
            Throw New Exception("Could not get all Logins! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Writes the new password to every row with the given login name; zero matches is not treated
    ''' as an error.
    ''' </summary>
    Public Shared Sub updateLoginDetailsbyNamePassword(ByVal mname As String, ByVal mpass As String)
        Dim mhdlr As IDBHandler
        ' The password goes through StringToDB with the same arguments as in
        ' getLoginDetailsbyNamePassword. A password written here is therefore converted the same
        ' way as one compared there.
        Dim sql As String = "update login_detail set login_password = " & DBFunction.StringToDB(mpass, False, False, True) & " where login_name = " & DBFunction.StringToDB(mname)
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            mhdlr.executeCmd(sql)
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: updateLoginDetailByNamePassword " & excpt.Message)
            Throw New Exception("Could not update Login! (LoginFactory)")
        Finally
            ' The Catch rethrows, so the audit call after this block runs only when executeCmd
            ' returned without an exception.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try

        'audit log is not dependant on any actual change in db
        AuditLogDB.LogPasswordChange(mname, mpass)
    End Sub

    ''' <summary>
    ''' Sets login_pwd_changed to '1' on every row with this name. setLoginDetails later reads that
    ''' flag into PwdChanged. Failures are rethrown with a generic message.
    ''' </summary>
    Public Shared Sub updateLoginDetail(ByVal mname As String)
        Dim sql As String = "update login_detail set login_pwd_changed = '1' where login_name = " & DBFunction.StringToDB(mname)
        Dim mhdlr As IDBHandler
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            mhdlr.executeCmd(sql)
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: executeCommand " & excpt.Message)
            Throw New Exception("Error while executing command! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
    End Sub

    ''' <summary>
    ''' By default only logins with login_active '1' can match. Passing noActiveCheck = True drops
    ''' that filter, so soft-deleted ('2') or otherwise inactive logins also match. A wrong name or
    ''' password yields an empty Collection, not an exception.
    ''' </summary>
    Public Shared Function getLoginDetailsbyNamePassword(ByVal mname As String, ByVal mpass As String, Optional ByVal noActiveCheck As Boolean = False) As Collection
        Dim mhdlr As IDBHandler
        Dim l As Login
        Dim coll As New Collection
        Dim sql As String
        If Not noActiveCheck Then
            sql = "select * from login_detail where login_active = '1' and login_name = " & DBFunction.StringToDB(mname) & " and login_password = " & DBFunction.StringToDB(mpass, False, False, True)
        Else
            sql = "select * from login_detail where login_name = " & DBFunction.StringToDB(mname) & " and login_password = " & DBFunction.StringToDB(mpass, False, False, True)
        End If

        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                l = New Login(CType(reader("login_id"), Integer))
                setLoginDetails(reader, l)
                l.clearDirty()
                coll.Add(l)
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getLogindetailByNamePassword " & excpt.Message)
            Throw New Exception("Could not get Login by name and password! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Returns the stored login_password of the first matching row without building a Login. With
    ''' no match the String default, Nothing, is returned. noActiveCheck has the same meaning as in
    ''' getLoginDetailsbyNamePassword.
    ''' </summary>
    Public Shared Function getPwdbyName(ByVal mname As String, Optional ByVal noActiveCheck As Boolean = False) As String
        Dim mhdlr As IDBHandler
        'T-Old : 017687 - added new function to only reurn the passwor without any changes on passwords
        Dim sql As String
        If Not noActiveCheck Then
            sql = "select login_password from login_detail where login_active = '1' and login_name = " & DBFunction.StringToDB(mname)
        Else
            sql = "select login_password from login_detail where login_name = " & DBFunction.StringToDB(mname)
        End If

        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            If reader.Read() Then
                ' A NULL password makes this CType throw an InvalidCastException. The Catch below
                ' turns it into the generic "Could not get Login" exception.
                Return CType(reader("login_password"), String)
            End If
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getLogindetailByNamePassword " & excpt.Message)
            Throw New Exception("Could not get Login by name and password! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
    End Function

    ''' <summary>
    ''' Returns logins with status 'A' that are not soft-deleted, as full Login objects.
    ''' </summary>
    Public Shared Function getAllAdminLogins() As Collection
        Dim mhdlr As IDBHandler
        Dim l As Login
        Dim coll As New Collection

        Dim sql As String = "select * from login_detail where login_status = 'A' and login_active <> '2'"
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader
            reader = mhdlr.executeQry(sql)
            While reader.Read()
                l = New Login(CType(reader("login_id"), Integer))
                setLoginDetails(reader, l)
                l.clearDirty()
                coll.Add(l)
            End While
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: getalladminlogins " & excpt.Message)
            Throw New Exception("Could not get all Administrator Logins! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' This is a soft delete: the row stays and only login_active becomes '2'. getAllLogin and the
    ''' other active-only queries then skip it, while getAllLoginIncDeleted and getAllLoginExcept
    ''' still return it.
    ''' </summary>
    Public Shared Sub deleteLoginbyID(ByVal id As Integer)
        Dim sql As String = "update login_detail set login_active = '2' where login_id = " & id
        Dim mhdlr As IDBHandler
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            mhdlr.executeCmd(sql)
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: deleteLoginById " & excpt.Message)
            Throw New Exception("Could not get delete Login! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
    End Sub

    ''' <summary>
    ''' Sets login_active to '1' whatever its previous value. '1' is the value
    ''' getLoginDetailsbyNamePassword requires by default, so the login can authenticate again.
    ''' </summary>
    Public Shared Sub unDeleteLoginbyID(ByVal id As Integer)
        Dim sql As String = "update login_detail set login_active = '1' where login_id = " & id
        Dim mhdlr As IDBHandler
        Try
            mhdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            mhdlr.executeCmd(sql)
        Catch excpt As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: undeleteLoginById " & excpt.Message)
            Throw New Exception("Could not get undelete Login! (LoginFactory)")
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mhdlr)
        End Try
    End Sub


    ''' <summary>
    ''' A Nothing login is a no-op. A new login is inserted through LOGIN_DETAIL_INSERT, and an
    ''' existing dirty login is updated through LOGIN_DETAIL_UPDATE. A clean existing login causes
    ''' no database call. When the caller passes a handler, all commands run on it and this method
    ''' never frees it; otherwise it takes a pooled handler and returns it in Finally.
    ''' </summary>
    Public Shared Sub saveLogin(ByVal mLogin As Login, Optional ByVal updBillCode As String = Nothing, Optional ByVal changeBillCode As Boolean = False, Optional ByVal mhdlr As IDBHandler = Nothing)

        If mLogin Is Nothing Then
            Exit Sub
        End If

        ' VB's Trim returns "" for Nothing, so both a missing and a blank status are stored as
        ' "N". The caller's object is changed in place.
        If Trim(mLogin.Status) = "" Then
            mLogin.Status = "N"
        End If

        Dim hdlr As IDBHandler
        Dim sql As String
        ' IsNew is tested first, so a new login is always inserted, whatever its dirty flag says.
        If mLogin.IsNew Then
            sql = "execute procedure LOGIN_DETAIL_INSERT("
            sql += DBFunction.StringToDB(mLogin.Name, True) & ","
            sql += DBFunction.StringToDB(mLogin.Password, True, False) & ","
            sql += DBFunction.StringToDB(mLogin.Status, True) & ","
            ' StaffID is appended as a bare number. The argument order here must match the stored
            ' procedure's parameter order.
            sql += mLogin.StaffID & ","
            sql += DBFunction.StringToDB(mLogin.StaffCode, True) & ","
            sql += DBFunction.IntToDB(mLogin.AuthTemplateID) & ")"
            Try
                ' The handler is taken from the pool only when the caller gave none; the Finally
                ' uses the same test to decide whether to free it.
                If mhdlr Is Nothing Then
                    hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
                Else
                    hdlr = mhdlr
                End If
                hdlr.executeCmd(sql)
            Catch excpt As Exception
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: save " & excpt.Message)
                Throw New Exception("Could not save new Login! (LoginFactory)")
            Finally
                If mhdlr Is Nothing Then
                    DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
                End If
            End Try

        ElseIf mLogin.isDirty Then
            sql = "execute procedure LOGIN_DETAIL_UPDATE("
            ' Unlike StaffID, the login ID is converted to a string and passed through StringToDB.
            ' The update procedure receives the same fields as the insert, plus this leading ID.
            sql += DBFunction.StringToDB(CType(mLogin.ID, String)) & ","
            sql += DBFunction.StringToDB(mLogin.Name, True) & ","
            sql += DBFunction.StringToDB(mLogin.Password, True, False) & ","
            sql += DBFunction.StringToDB(mLogin.Status, True) & ","
            sql += mLogin.StaffID & ","
            sql += DBFunction.StringToDB(mLogin.StaffCode, True) & ","
            sql += DBFunction.IntToDB(mLogin.AuthTemplateID) & ")"
            Try
                If mhdlr Is Nothing Then
                    hdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
                Else
                    hdlr = mhdlr
                End If
                hdlr.executeCmd(sql)
                ' The dirty flag is cleared as soon as the login row update succeeds, before the
                ' optional billing-code update runs.
                mLogin.clearDirty()
                ' The billing code is changed only on this update path and only when
                ' changeBillCode is True. It runs on the same handler, so a caller-supplied
                ' handler sees both commands. updBillCode defaults to Nothing and is passed to
                ' StringToDB as is.
                If changeBillCode = True Then
                    Dim sql2 As String = "update staff set STAFF_BILLING_CODE = " & DBFunction.StringToDB(updBillCode, True, False) & " where STAFF_ID = " & mLogin.StaffID
                    hdlr.executeCmd(sql2)
                End If
            Catch excpt As Exception
                If mhdlr Is Nothing Then
                    DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
                End If
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: LoginFactory Method: save " & excpt.Message)
                ' The original error text reaches only the trace; callers see this fixed message
                ' for any failure in the update or billing step.
                Throw New Exception("Cannot proceed, please try a different staff key")
            Finally
                If mhdlr Is Nothing Then
                    DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr)
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The caller owns the handler: it is neither obtained nor freed here. There is no Catch, so
    ''' any failure from the procedure propagates unchanged.
    ''' </summary>
    Public Shared Sub updateAuthWithTemplate(ByVal hdlr As IDBHandler, ByVal loginid As Integer)
        Dim sql As String = "execute procedure UPDATE_LOGIN_WITH_TEMPLATE(" & loginid & ")"
        hdlr.executeCmd(sql)
    End Sub

    ''' <summary>
    ''' Copies one login_detail row into a Login. The reader must already be positioned on a row by
    ''' Read. Every column named here must be in the result, which the callers ensure by selecting
    ''' all login_detail columns.
    ''' </summary>
    Private Shared Sub setLoginDetails(ByVal reader As IDataReader, ByVal l As Login)
        ' Calling ToString first turns a DBNull into an empty string before DBtoString sees it;
        ' the other string columns below get the same treatment.
        l.Name = DBFunction.DBtoString(CType(reader("login_name").ToString, Object))
        l.Password = DBFunction.DBtoString(CType(reader("login_password").ToString, Object))
        ' The date is passed as the raw object, so DBToDate receives a DBNull unchanged when the
        ' column is NULL.
        l.RegDate = DBFunction.DBToDate(CType(reader("login_register_date"), Object))
        l.Status = DBFunction.DBtoString(CType(reader("login_status").ToString, Object))
        ' CType on a DBNull throws here, so a NULL login_staff_id aborts the load. Each caller
        ' turns that into its own generic exception.
        l.StaffID = CType(reader("login_staff_id"), Integer)
        l.StaffCode = DBFunction.DBtoString(CType(reader("login_staff_code").ToString, Object))
        ' Active and PwdChanged keep the raw column text, such as '1' or '2'; NULL becomes an
        ' empty string through ToString.
        l.Active = CType(reader("login_active").ToString, String)
        l.PwdChanged = CType(reader("login_pwd_changed").ToString, String)
        ' This DBToInt overload takes the reader and the column name itself, unlike the
        ' value-based calls above.
        l.AuthTemplateID = DBFunction.DBToInt(reader, "AUTH_TEMP_ID")
    End Sub
End Class
