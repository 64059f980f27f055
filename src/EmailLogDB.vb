''' <summary>
''' Reads and writes email log records in the EMAIL_LOG table, turning each row into an EmailLogItem
''' and back. GetSingle and GetCollection run a query and map every returned row through SetData,
''' and the public lookups just build the SQL and hand it to them. Save chooses an insert or update
''' stored procedure from the item's RowState and binds all fields as Firebird parameters, while the
''' other members run direct updates for soft deletion and acknowledgement status. Each database
''' member that takes no handler borrows one from HWSCommon.DBPoolHandlerFactory, frees it after
''' success, and on failure frees it with True before rethrowing the original exception.
''' </summary>
Public Class EmailLogDB

    Private Const TABLENAME As String = "EMAILLOG"

    ''' <summary>
    ''' Maps only the first row the query returns and returns Nothing when there is none; extra rows
    ''' are ignored. When the caller supplies hdlr, localHandle stays Nothing, and that Nothing, not
    ''' the caller's handler, is what is passed to freeDBHandler.
    ''' </summary>
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As EmailLogItem
        Dim localHandle As HWSCommon.IDBHandler = Nothing
        Dim item As EmailLogItem = Nothing
        If hdlr Is Nothing Then
            localHandle = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            hdlr = localHandle
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            If reader.Read() Then
                item = New EmailLogItem
                Call SetData(item, reader)

            End If
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle, True)
            Throw
        End Try
        Return item
    End Function

    ''' <summary>
    ''' Always returns a list, never Nothing: a query with no rows gives an empty list. Each row
    ''' gets its own new EmailLogItem, filled by SetData in the order the reader yields rows.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As List(Of EmailLogItem)
        Dim localHandle As HWSCommon.IDBHandler = Nothing
        Dim items As New List(Of EmailLogItem)
        Dim item As EmailLogItem = Nothing
        If hdlr Is Nothing Then
            localHandle = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            hdlr = localHandle
        End If
        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Do While reader.Read()
                item = New EmailLogItem
                Call SetData(item, reader)
                items.Add(item)
            Loop
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle, True)
            Throw
        End Try
        Return items
    End Function

    ''' <summary>
    ''' Returns Nothing when no EMAIL_LOG_ID matches.
    ''' </summary>
    Public Shared Function GetByID(ByVal ID As Integer) As EmailLogItem
        Dim strSql As String = "select * from EMAIL_LOG where EMAIL_LOG_ID = " & ID
        Return GetSingle(strSql)
    End Function

    ''' <summary>
    ''' Items whose RowState is None or Unchanged return before any handler is borrowed. Only Create
    ''' and Update run a statement. Any other state still builds the update command and its
    ''' parameters, but nothing is executed.
    ''' </summary>
    Public Shared Sub Save(ByVal item As EmailLogItem, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)
        Dim cmd As IDbCommand
        Dim localHandle As HWSCommon.IDBHandler = Nothing
        If item.RowState = GPC.Application.Common.ObjectState.None Then
            Exit Sub
        End If
        If item.RowState = GPC.Application.Common.ObjectState.Unchanged Then
            Exit Sub
        End If
        If hdlr Is Nothing Then
            localHandle = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            hdlr = localHandle
        End If

        Try
            cmd = hdlr.getCommand
            Dim sql As String
            ' The insert is a selectable procedure, so it can return the new key as a row. The
            ' update is an executed procedure whose first argument is the existing EMAILLOGID.
            If item.RowState = GPC.Application.Common.ObjectState.Create Then
                sql = "select * from EMAIL_LOG_INS (@EMAILDATE,@EMAILTIME,@PATIENTID,@PATEINTNAME,@STAFFID,@STAFFNAME,@EMAILFROMTOID,@EMAILFROMTONAME,@EMAILISPRIMARY,@EMAILDIRECTION,@EMAILMSGTYPE,@EMAILMSGCONTROLID,@CORRID,@EMAILSTATUS,@EMAILPLACERORDERNO,@EMAILFILERORDERNO,@EMAILERRORMESSAGE,@EMAILFILEPATH,@LOGDELETED)"
            Else
                sql = "execute procedure EMAIL_LOG_UPD (@EMAILLOGID,@EMAILDATE,@EMAILTIME,@PATIENTID,@PATEINTNAME,@STAFFID,@STAFFNAME,@EMAILFROMTOID,@EMAILFROMTONAME,@EMAILISPRIMARY,@EMAILDIRECTION,@EMAILMSGTYPE,@EMAILMSGCONTROLID,@CORRID,@EMAILSTATUS,@EMAILPLACERORDERNO,@EMAILFILERORDERNO,@EMAILERRORMESSAGE,@EMAILFILEPATH,@LOGDELETED)"
            End If
            ' The same parameter set is bound for both statements, so both texts must keep these
            ' names, including the misspelled @PATEINTNAME.
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILLOGID", FBDBFunction.IntToDBParam(item.EmailLogId)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILDATE", FBDBFunction.DateNullToDBParam(item.EmailDate)))
            ' EMAILDATE and EMAILTIME both come from the single EmailDate value and are stored as
            ' separate date and time columns. SetData joins them again through DBToDateTime.
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILTIME", FBDBFunction.TimeNullToDBParam(item.EmailDate)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PATIENTID", FBDBFunction.IntNullToDBParam(item.PatientId)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PATEINTNAME", FBDBFunction.StringToDBParam(item.PateintName, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@STAFFID", FBDBFunction.IntNullToDBParam(item.StaffId)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@STAFFNAME", FBDBFunction.StringToDBParam(item.StaffName, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILFROMTOID", FBDBFunction.IntNullToDBParam(item.EmailFromToId)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILFROMTONAME", FBDBFunction.StringToDBParam(item.EmailFromToName, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILISPRIMARY", FBDBFunction.BoolToDBParam(item.EmailIsPrimary)))
            ' Enum fields are stored as their Integer values. SetData casts the stored integers
            ' back to EmailDirection, EmailMsgType and EmailStatus.
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILDIRECTION", FBDBFunction.IntNullToDBParam(CInt(item.EmailDirection))))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILMSGTYPE", FBDBFunction.IntNullToDBParam(CInt(item.EmailMsgType))))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILMSGCONTROLID", FBDBFunction.StringToDBParam(item.EmailMsgControlId, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@CORRID", FBDBFunction.IntNullToDBParam(item.CorrId)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILSTATUS", FBDBFunction.IntNullToDBParam(CInt(item.EmailStatus))))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILPLACERORDERNO", FBDBFunction.StringToDBParam(item.EmailPlacerOrderNo, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILFILERORDERNO", FBDBFunction.StringToDBParam(item.EmailFilerOrderNo, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILERRORMESSAGE", FBDBFunction.StringToDBParam(item.EmailErrorMessage, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAILFILEPATH", FBDBFunction.StringToDBParam(item.EmailFilePath, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@LOGDELETED", FBDBFunction.BoolToDBParam(item.LogDeleted)))
            cmd.CommandText = sql
            If item.RowState = GPC.Application.Common.ObjectState.Create Then
                ' The new key is read from the first column of the procedure's first row. For
                ' example, a returned 57 sets EmailLogId to 57. If no row comes back, the method
                ' throws, and the catch block frees the handler.
                Dim reader As IDataReader = hdlr.executeQry(cmd)
                If reader.Read Then
                    item.EmailLogId = CInt(reader(0))
                Else
                    Throw New Exception("Insert ID Not retrieved")
                End If
                ' Only the insert path calls AcceptChanges. After an Update save the item keeps
                ' its Update state, so a second Save call runs the update again.
                item.AcceptChanges()
            ElseIf item.RowState = GPC.Application.Common.ObjectState.Update Then
                hdlr.executeCmd(cmd)
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The fields are loaded between BeginEdit and EndEdit, and AcceptChanges is called before
    ''' EndEdit, so a freshly read item is left unchanged and Save skips it until something edits
    ''' it.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As EmailLogItem, ByVal reader As IDataReader)
        item.BeginEdit()

        item.EmailLogId = FBDBFunction.DBToNullInt(reader, "EMAIL_LOG_ID")
        ' The separate EMAIL_DATE and EMAIL_TIME columns are combined into the one EmailDate
        ' property. This mirrors the split Save makes.
        item.EmailDate = FBDBFunction.DBToDateTime(reader.Item("EMAIL_DATE"), reader.Item("EMAIL_TIME"))
        item.PatientId = FBDBFunction.DBToInt(reader, "PATIENT_ID")
        item.PateintName = FBDBFunction.DBtoString(reader.Item("PATEINT_NAME"))
        item.StaffId = FBDBFunction.DBToInt(reader, "STAFF_ID")
        item.StaffName = FBDBFunction.DBtoString(reader.Item("STAFF_NAME"))
        item.EmailFromToId = FBDBFunction.DBToInt(reader, "EMAIL_FROM_TO_ID")
        item.EmailFromToName = FBDBFunction.DBtoString(reader.Item("EMAIL_FROM_TO_NAME"))
        item.EmailIsPrimary = FBDBFunction.DBToBool(reader.Item("EMAIL_IS_PRIMARY"))
        ' Direction, message type and status are read as nullable integers and cast to their enums
        ' through .Value.
        item.EmailDirection = CType(FBDBFunction.DBToNullInt(reader, "EMAIL_DIRECTION").Value, EmailDirection)
        item.EmailMsgType = CType(FBDBFunction.DBToNullInt(reader, "EMAIL_MSG_TYPE").Value, EmailMsgType)
        item.EmailMsgControlId = FBDBFunction.DBtoString(reader.Item("EMAIL_MSG_CONTROL_ID"))
        item.CorrId = FBDBFunction.DBToInt(reader, "CORR_ID")
        item.EmailStatus = CType(FBDBFunction.DBToNullInt(reader, "EMAIL_STATUS").Value, EmailStatus)
        item.EmailPlacerOrderNo = FBDBFunction.DBtoString(reader.Item("EMAIL_PLACER_ORDER_NO"))
        item.EmailFilerOrderNo = FBDBFunction.DBtoString(reader.Item("EMAIL_FILER_ORDER_NO"))
        item.EmailErrorMessage = FBDBFunction.DBtoString(reader.Item("EMAIL_ERROR_MESSAGE"))
        item.EmailFilePath = FBDBFunction.DBtoString(reader.Item("EMAIL_FILE_PATH"))
        item.LogDeleted = FBDBFunction.DBToBool(reader.Item("LOG_DELETED"))

        item.AcceptChanges()
        item.EndEdit()
    End Sub

    Public Shared Function GetUndeleted() As List(Of EmailLogItem)

        ' LOG_DELETED is a character flag, '0' or '1', so deletion here is soft. GetUndeleted,
        ' Search, SetDelete and SetDeleted all rely on the same two values.
        Return GetCollection("Select * from EMAIL_LOG where LOG_DELETED = '0'")

    End Function

    ''' <summary>
    ''' Always uses its own pooled handler. The database row is flagged first, and the item's
    ''' LogDeleted is set only after executeCmd returns without throwing.
    ''' </summary>
    Public Shared Sub SetDelete(ByVal item As EmailLogItem)
        Dim localHandle As HWSCommon.IDBHandler = Nothing
        Try
            localHandle = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            localHandle.executeCmd("update EMAIL_LOG set LOG_DELETED = '1' where EMAIL_LOG_ID = " & item.EmailLogId)
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle)
            item.BeginEdit()
            item.LogDeleted = True
            item.EndEdit()
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when any row carries this control ID, whatever its direction or deleted flag.
    ''' The search value is bound as a parameter, so the query text stays fixed.
    ''' </summary>
    Public Shared Function MessageIDExist(ByVal msgid As String) As Boolean
        Dim localHandle As HWSCommon.IDBHandler = Nothing
        MessageIDExist = False
        Try
            localHandle = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim reader As IDataReader
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = localHandle.getCommand
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAIL_MSG_CONTROL_ID", FBDBFunction.StringToDBParam(msgid, True)))
            cmd.CommandText = "Select EMAIL_LOG_ID from EMAIL_LOG where EMAIL_MSG_CONTROL_ID = @EMAIL_MSG_CONTROL_ID"
            reader = localHandle.executeQry(cmd)
            If reader.Read Then
                MessageIDExist = True
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle, True)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' A status of exactly "AA" becomes AckReceived; any other value, including Nothing, becomes
    ''' AckError. The first update targets rows with direction 2, the value Search uses for "Out",
    ''' whose control ID equals msgid.
    ''' </summary>
    Public Shared Sub UpdateByMsgID(ByVal msgid As String, ByVal status As String, ByVal message As String, ByVal ackMsgID As String)
        Dim newstatus As EmailStatus
        If status = "AA" Then
            newstatus = EmailStatus.AckReceived
        Else
            newstatus = EmailStatus.AckError
        End If

        Dim localHandle As HWSCommon.IDBHandler = Nothing
        Try
            localHandle = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = localHandle.getCommand
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAIL_STATUS", FBDBFunction.IntToDBParam(newstatus)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAIL_ERROR_MESSAGE", FBDBFunction.StringToDBParam(message, True)))
            cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAIL_MSG_CONTROL_ID", FBDBFunction.StringToDBParam(msgid, True)))
            cmd.CommandText = "update EMAIL_LOG set EMAIL_STATUS = @EMAIL_STATUS, EMAIL_ERROR_MESSAGE = @EMAIL_ERROR_MESSAGE where EMAIL_MSG_CONTROL_ID = @EMAIL_MSG_CONTROL_ID and EMAIL_DIRECTION = 2"
            ' If no row has direction 2 and control ID msgid, the fallback marks direction-1 rows
            ' whose control ID equals ackMsgID. For example, status "AE" for an unknown msgid
            ' leaves the given message unused and writes AckUnknown with "Unknown Msg Id" to the
            ' matching incoming row.
            Dim rowcount As Integer = localHandle.executeCmd(cmd)
            If rowcount = 0 Then
                ' The same command object is reused, so its old parameters are cleared before the
                ' fallback values are bound.
                cmd.Parameters.Clear()
                newstatus = EmailStatus.AckUnknown
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAIL_STATUS", FBDBFunction.IntToDBParam(newstatus)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAIL_ERROR_MESSAGE", FBDBFunction.StringToDBParam("Unknown Msg Id", True)))
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAIL_MSG_CONTROL_ID", FBDBFunction.StringToDBParam(ackMsgID, True)))
                cmd.CommandText = "update EMAIL_LOG set EMAIL_STATUS = @EMAIL_STATUS, EMAIL_ERROR_MESSAGE = @EMAIL_ERROR_MESSAGE where EMAIL_MSG_CONTROL_ID = @EMAIL_MSG_CONTROL_ID and EMAIL_DIRECTION = 1"
                localHandle.executeCmd(cmd)
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' One handler and one command serve the whole list, and each item's ID is rebound before its
    ''' update runs. An empty list runs no updates. Unlike SetDelete, the in-memory LogDeleted
    ''' values are left as they are.
    ''' </summary>
    Public Shared Sub SetDeleted(ByVal list As List(Of EmailLogItem))
        Dim localHandle As HWSCommon.IDBHandler = Nothing

        Try
            localHandle = HWSCommon.DBPoolHandlerFactory.GetInstance.getNewHandler()
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = localHandle.getCommand
            cmd.CommandText = "update EMAIL_LOG set LOG_DELETED = '1' where EMAIL_LOG_ID = @EMAIL_LOG_ID"
            For Each item As EmailLogItem In list
                cmd.Parameters.Clear()
                cmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@EMAIL_LOG_ID", FBDBFunction.IntNullToDBParam(item.EmailLogId)))
                localHandle.executeCmd(cmd)
            Next

            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandle, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' InOut "Out" selects direction 2, and any other string, including "In" or Nothing, selects
    ''' direction 1. Deleted rows are always excluded. When errorsOnly is set, results are narrowed
    ''' to the four listed EMAIL_STATUS values. The catch block only rethrows.
    ''' </summary>
    Public Shared Function Search(ByVal InOut As String, ByVal errorsOnly As Boolean) As List(Of EmailLogItem)

        Try
            Dim iniOut As Integer = 1
            If InOut = "Out" Then
                iniOut = 2
            End If
            Dim sql As String = "select * from EMAIL_LOG where EMAIL_DIRECTION = " & iniOut & " and LOG_DELETED = '0'"
            If errorsOnly Then
                sql = sql & " and (EMAIL_STATUS = 2 or EMAIL_STATUS = 5 or EMAIL_STATUS = 6 or EMAIL_STATUS = 7)"
            End If
            Return GetCollection(sql)
        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
