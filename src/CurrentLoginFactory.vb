Imports HWSCommon
Imports HWSCommon.ErrorHandler
Imports HWSCommon.DBFunction

''' <summary>
''' Every method takes a pooled handler from DBPoolHandlerFactory, runs its SQL, and returns the
''' handler in Finally. Errors are traced under TraceBS and, except in setFailedLogin and
''' setFailedKey, rethrown as a generic Exception that drops the original message.
''' </summary>
Public Class CurrentLoginFactory

    ''' <summary>
    ''' Returns a Collection of CurrentLogin objects for every current_login row whose IP and port
    ''' both match. An empty Collection means there was no match.
    ''' </summary>
    Public Shared Function getCurrentIP(ByVal mip As String, ByVal port As Integer) As Collection
        Dim login As CurrentLogin
        Dim mThisHandler As IDBHandler
        Dim mSQL As String
        Dim currentLoginColl As New Collection

        ' The IP is formatted by StringToDB, while the integer port is appended as its number
        ' text.
        mSQL = "select * from current_login " & _
                "where current_ip = " & _
                StringToDB(mip, False, True, True) & " and current_port = " & port

        Try
            mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As System.Data.IDataReader = mThisHandler.executeQry(mSQL)
            While reader.Read
                ' The id constructor marks the object as not new. The setters in
                ' setcurrentLoginDetails then set the dirty flag, so clearDirty follows to leave a
                ' freshly loaded object clean.
                login = New CurrentLogin(reader("current_login_id"))
                setcurrentLoginDetails(reader, login)
                login.clearDirty()
                currentLoginColl.Add(login)
            End While
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

            Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: getCurrentIP " & e.Message)
            Throw (New Exception("Could not get Current IP! (CurrentLoginFactory)"))
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
        End Try
        ' The Collection is returned only after Finally has released the handler.
        Return (currentLoginColl)
    End Function

    ''' <summary>
    ''' Looks up the current_login_id that matches the name, IP and machine name, then deletes that
    ''' row with the CURRENT_LOGIN_DELETE procedure.
    ''' </summary>
    Public Shared Function deleteLoginbyNameMachineIP(ByVal mname As String, ByVal mip As String, ByVal mmachine As String)
        Dim id As Integer
        Dim mThisHandler As IDBHandler
        Dim mSQL As String
        Dim mmultiProcSQL As String
        ' Each string value is formatted by StringToDB before it is joined into the WHERE clause.
        mSQL = "select current_login_id from current_login where current_login_name =" & _
               StringToDB(mname, False, True, True) & " and current_ip =" & _
               StringToDB(mip, False, True, True) & " and current_machine_name = " & _
               StringToDB(mmachine, False, True, True)

        Try
            mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As System.Data.IDataReader = mThisHandler.executeQry(mSQL)
            ' If several rows match, the id from the last row read is used. If none match, id
            ' keeps its default of 0 and the procedure is still called with 0.
            While reader.Read
                id = reader("current_login_id")
            End While
            mmultiProcSQL = "execute procedure CURRENT_LOGIN_DELETE(" & id & ")"
            ' The delete runs on the same handler after the reader loop finishes.
            mThisHandler.executeCmd(mmultiProcSQL)

        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

            Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: deleteLoginByNameMachineIP " & e.Message)
            Throw (New Exception("Could not delete Current Login by Machine IP! (CurrentLoginFactory)"))
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
        End Try
    End Function

    ''' <summary>
    ''' Reports whether login_detail holds at least one row with this login name.
    ''' </summary>
    Public Shared Function checkLogin(ByVal mName As String) As Boolean
        Dim mThisHandler As IDBHandler
        Dim mSQL As String
        Dim mresult As Integer
        mSQL = "select * from login_detail where login_name = " & _
                StringToDB(mName, False, True, True)
        Try
            mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As System.Data.IDataReader = mThisHandler.executeQry(mSQL)
            ' Only the first row is checked. mresult stays 0 when there is no row, and CBool turns
            ' 0 into False and 1 into True.
            If reader.Read Then
                mresult = 1
            End If

        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

            Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: checkLogin " & e.Message)
            Throw (New Exception("Could not check whether Login exists! (CurrentLoginFactory)"))
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
        End Try
        Return CBool(mresult)
    End Function

    ''' <summary>
    ''' Writes a CurrentLogin back through stored procedures. A new object is inserted; otherwise a
    ''' dirty one is updated. A clean existing object causes no database call.
    ''' </summary>
    Public Shared Function saveCurrentLogin(ByVal mLogin As CurrentLogin)
        Dim mThisHandler As IDBHandler
        Dim mmultiProcSQL As String
        If mLogin.isNew Then
            ' The insert arguments are name, IP, status, machine name and port, in that order. The
            ' timestamp and ID are not sent.
            mmultiProcSQL = "execute procedure CURRENT_LOGIN_INSERT("
            mmultiProcSQL = mmultiProcSQL & _
                                StringToDB(mLogin.Name, True, True, True) & "," & _
                                StringToDB(mLogin.IP, True, True, True) & "," & _
                                StringToDB(mLogin.Status, True, True, True) & "," & _
                                StringToDB(mLogin.MachineName, True, True, True) & "," & _
                                IntToDB(mLogin.PORT) & ")"
            Try
                mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
                mThisHandler.executeCmd(mmultiProcSQL)
                ' Exit Function skips the update branch even when the object is also dirty, though
                ' the Finally block still runs first. The isNew and isDirty flags are left
                ' unchanged in either branch.
                Exit Function
            Catch e As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

                Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: saveCurrentLogin " & e.Message)
                Throw (New Exception("Could not save Current Login! (CurrentLoginFactory)"))
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
            End Try
        End If

        If mLogin.isDirty Then
            ' The update arguments follow the insert order, with the ID placed in front.
            mmultiProcSQL = "execute procedure CURRENT_LOGIN_update("
            ' Every field here goes through StringToDB with its first flag True, whereas the
            ' lookup queries above pass False.
            mmultiProcSQL = mmultiProcSQL & _
                                StringToDB(mLogin.ID, True, True, True) & "," & _
                                StringToDB(mLogin.Name, True, True, True) & "," & _
                                StringToDB(mLogin.IP, True, True, True) & "," & _
                                StringToDB(mLogin.Status, True, True, True) & "," & _
                                StringToDB(mLogin.MachineName, True, True, True) & "," & _
                                IntToDB(mLogin.PORT) & ")"
            Try
                mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
                mThisHandler.executeCmd(mmultiProcSQL)
            Catch e As Exception
                DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

                Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: SaveCurrentLogin " & e.Message)
                Throw (New Exception("Could not update Current Login! (CurrentLoginFactory)"))
            Finally
                DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
            End Try
        End If

    End Function

    ''' <summary>
    ''' Copies one reader row into a CurrentLogin through its property setters, which marks the
    ''' object dirty. Callers clear the flag afterward.
    ''' </summary>
    Private Shared Sub setcurrentLoginDetails(ByVal reader As IDataReader, ByVal cl As CurrentLogin)
        ' Each column is read by name and passed through DBtoString. The port uses DBToInt with
        ' its column name.
        cl.Name = DBtoString(CType(reader("current_login_name").ToString, String))
        cl.IP = DBtoString(CType(reader("current_ip").ToString, String))
        cl.Status = DBtoString(CType(reader("current_status").ToString, String))
        cl.Timestamp = DBtoString(CType(reader("current_date_time").ToString, String))
        cl.MachineName = DBtoString(CType(reader("current_machine_name").ToString, String))
        cl.PORT = DBToInt(reader, "current_port", False)
    End Sub

    ''' <summary>
    ''' Joins current_login to login_detail on the login name. Item(1) is the second selected
    ''' column, login_staff_code, so the returned Collection holds one staff code per joined row and
    ''' no names.
    ''' </summary>
    Public Shared Function getCurrentLoginNamesStaffCodeColl(ByVal user As String) As Collection
        Dim mThisHandler As IDBHandler
        Dim mSQL As String
        Dim nameColl As New Collection
        mSQL = "select current_login_name,login_staff_code from current_login,login_detail where current_login.current_login_name = login_detail.login_name"
        Try
            mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As System.Data.IDataReader = mThisHandler.executeQry(mSQL)
            While reader.Read
                nameColl.Add(reader.Item(1))
            End While
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

            Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: getCurrentLoginNamesStaffCodeColl " & e.Message)
            Throw (New Exception("Could not get Current Login names and Staff Codes! (CurrentLoginFactory)"))
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
        End Try
        Return (nameColl)
    End Function

    ''' <summary>
    ''' Asks the database server for its current date by selecting from the one-row rdb$database
    ''' table, so the result does not depend on the client clock. The loop keeps the last value
    ''' read.
    ''' </summary>
    Public Shared Function getServerDate() As Date
        Dim mThisHandler As IDBHandler
        Dim mSQL As String
        Dim collection As New Collection
        mSQL = "SELECT cast('today' as DATE) FROM rdb$database"
        Dim dt As Date
        Try
            mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As System.Data.IDataReader = mThisHandler.executeQry(mSQL)
            While reader.Read
                dt = DBToDate(reader.Item(0))
            End While
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

            Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: getServerDate " & e.Message)
            Throw (New Exception("Could not get server date! (CurrentLoginFactory)"))
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
        End Try
        Return (dt)
    End Function

    ''' <summary>
    ''' Uses the same approach as getServerDate to fetch the server's current time, converted with
    ''' DBToTime.
    ''' </summary>
    Public Shared Function getServerTime() As Date
        Dim mThisHandler As IDBHandler
        Dim mSQL As String
        Dim collection As New Collection
        mSQL = "SELECT cast('now' as TIME) FROM rdb$database"
        Dim dt As Date
        Try
            mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As System.Data.IDataReader = mThisHandler.executeQry(mSQL)
            While reader.Read
                dt = DBToTime(reader.Item(0))
            End While
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

            Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: getServerTime " & e.Message)
            Throw (New Exception("Could not get server time! (CurrentLoginFactory)"))
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
        End Try
        Return (dt)
    End Function

    ''' <summary>
    ''' Calls RM_LOGIN_UPDATE with the user name. Exceptions are traced and swallowed, so callers
    ''' never see a failure from this method.
    ''' </summary>
    Public Shared Function setFailedLogin(ByVal user As String)
        Dim mThisHandler As IDBHandler
        Dim mSQL As String = "execute procedure RM_LOGIN_UPDATE(" & StringToDB(user, False, True, True) & ")"

        Try
            mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            mThisHandler.executeCmd(mSQL)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

            Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: checkReportRecord " & e.Message)
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
        End Try
    End Function

    ''' <summary>
    ''' Calls RM_KEY_UPDATE with the numeric id concatenated into the statement. As in
    ''' setFailedLogin, failures are only traced.
    ''' </summary>
    Public Shared Function setFailedKey(ByVal id As Integer)
        Dim mThisHandler As IDBHandler
        Dim mSQL As String = "execute procedure RM_KEY_UPDATE(" & id & ")"

        Try
            mThisHandler = DBPoolHandlerFactory.GetInstance().getNewHandler()
            mThisHandler.executeCmd(mSQL)
        Catch e As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)

            Trace.WriteLineIf(TraceBS.Enabled, "Class: CurrentLoginFactory Method: checkReportRecord " & e.Message)
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(mThisHandler, False)
        End Try
    End Function

End Class
