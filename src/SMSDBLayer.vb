' Reads and writes SMS message rows and the SMS configuration row in a Firebird database, using
' handlers borrowed from DBPoolHandlerFactory. Most methods take a handler, run SQL built from
' DBFunction conversions, turn each result row into an SMS through makeSMS, and free the handler
' in a Finally block; on failure they roll back, trace the message and rethrow. Saves check the
' object's dirty and new flags. A new row is inserted through a selectable procedure that returns
' its ID, an existing row is updated through an executed procedure, and then the flags are
' cleared. The batch SaveSMS lends one handler to the single-message SaveSMS, which frees or rolls
' back only handlers it obtained itself.
Imports HWSCommon
Imports System.Data
Public Class SMSDBLayer
    ''' <summary>
    ''' Any failure is passed on to the caller; the Finally still returns the
    ''' handler when the Catch exits.
    ''' </summary>
    Public Shared Sub UpdateRecallID(ByVal smsId As Integer, ByVal recallId As Integer)
        Dim sql As String
        Dim hdl As IDBHandler
        Try
            ' Both values are Integers joined straight into the text. With smsId 42 and recallId
            ' 7, this gives "update SMS set SMS_RECALL_ID = 7 where SMS_ID = 42". An ID with no
            ' matching row updates nothing and raises no error.
            sql = "update SMS set SMS_RECALL_ID = " & recallId & " where SMS_ID = " & smsId
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdl.executeCmd(sql)
        Catch ex As Exception
            ' A bare Throw rethrows the same exception object with its original stack trace.
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the sc_notified flag of the first configuration row. It returns False when there is
    ''' no row, and also when any exception occurs, because the Catch discards errors. Callers
    ''' therefore cannot tell "not notified" apart from "could not read".
    ''' </summary>
    Public Shared Function GetNotified() As Boolean
        Dim sql As String
        Dim hdl As IDBHandler
        Dim result As Boolean = False
        Try
            ' "first 1" is Firebird's row limit, so only one configuration row is ever examined.
            sql = "select first 1 sc_notified from sms_config"
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rd As IDataReader = hdl.executeQry(sql)
            If rd.Read Then
                result = DBFunction.DBToBool(rd(0))
            End If
        Catch ex As Exception
            'just do nothing
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        Return result
    End Function

    Public Shared Sub SetNotified()
        Dim sql As String
        Dim hdl As IDBHandler
        Try
            ' There is no WHERE clause, so every sms_config row is flagged, while GetNotified
            ' reads only the first one.
            sql = "update sms_config set sc_notified = '1'"
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdl.executeCmd(sql)
        Catch ex As Exception
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's object when one is given, otherwise a new one, and returns it typed as
    ''' SMSConfig. If sms_config has no row, the object comes back with only the values it already
    ''' had.
    ''' </summary>
    Public Shared Function GetConfig(Optional ByVal objTX As SMSConfigClickatell = Nothing) As SMSConfig
        Dim hdl As IDBHandler
        Dim sql As String
        If objTX Is Nothing Then objTX = New SMSConfigClickatell
        Try
            sql = "select first 1 * from sms_config"
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rd As IDataReader = hdl.executeQry(sql)
            If rd.Read Then
                With objTX
                    .Credit = DBFunction.DBToDecimal(rd("SC_CREDIT"))
                    .ID = DBFunction.DBToInt(rd("SC_ID"))
                    .LastUpdated = DBFunction.DBToTimeStamp(rd("SC_LASTCHKDT"))
                    .Pwd = DBFunction.DBtoString(rd("SC_PWD"))
                    .Username = DBFunction.DBtoString(rd("SC_USERNAME"))
                    .CLI = DBFunction.DBtoString(rd("SC_CLI"))
                    .CreditPerSMS = DBFunction.DBToDecimal(rd("SC_CREDITPERSMS"))
                    .ReminderCreditLevel = DBFunction.DBToDecimal(rd("SC_REMINDERCRLEVEL"))
                    .RemindStaffCode = DBFunction.DBtoString(rd("SC_REMINDERSTAFFCODE"))
                    .RemindStaffID = DBFunction.DBToInt(rd("SC_REMINDERSTAFFID"))
                    .TTLMinutes = DBFunction.DBToInt(rd("SC_TTLMINS"))
                    .API = DBFunction.DBtoString(rd("SC_APIID"))
                    .MsgConcatLevel = DBFunction.DBToInt(rd("SC_MSGCONCATLEVEL"))
                    .Is2Way = DBFunction.DBToBool(rd("SC_IS2WAY"))
                    ' Marks the freshly loaded object as clean. SaveConfig returns at once for a
                    ' clean object, so loading and saving without edits writes nothing.
                    .SetDirty = False
                End With
            End If
        Catch ex As Exception
            ' The rollback is issued on the handler the query ran through, before the message is
            ' traced and the exception is passed on.
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:GetConfig: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        Return objTX

    End Function

    Public Shared Function SaveConfig(ByVal config As SMSConfigClickatell) As Boolean
        Dim hdl As IDBHandler
        Dim sql As String
        Try
            ' An unchanged config returns True without borrowing a handler or touching the
            ' database.
            If config.IsDirty = False Then Return True

            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' The procedure arguments are positional, so their order must match the procedure's
            ' parameters. The update branch sends the ID first and then the same twelve fields in
            ' the same order, so an added field must go in the same position in both lists.
            ' Username and Pwd pass False as the second StringToDB flag where the other strings
            ' pass True; keep these flags identical between insert and update.
            If config.IsNew Then
                sql = "SELECT * FROM SC_INS ("
                sql = sql & DBFunction.StringToDB(config.Username, False, False, True) & ", "
                sql = sql & DBFunction.StringToDB(config.Pwd, False, False, True) & ", "
                sql = sql & DBFunction.DecimalToDB(config.Credit) & ", "
                sql = sql & DBFunction.StringToDB(config.CLI, False, True, True) & ", "
                sql = sql & DBFunction.TimeStampToDB(config.LastUpdated) & ", "
                sql = sql & DBFunction.DecimalToDB(config.CreditPerSMS) & ", "
                sql = sql & DBFunction.DecimalToDB(config.ReminderCreditLevel) & ", "
                sql = sql & DBFunction.StringToDB(config.RemindStaffCode, False, True, True) & ", "
                sql = sql & DBFunction.IntToDB(config.RemindStaffID) & ", "
                sql = sql & DBFunction.IntToDB(config.TTLMinutes) & ", "
                sql = sql & DBFunction.StringToDB(config.API, False, True, True) & ", "
                sql = sql & DBFunction.IntToDB(config.MsgConcatLevel)
                sql = sql & ") "

                Dim rd As IDataReader
                rd = hdl.executeQry(sql)
                ' The selectable insert procedure returns the new key in its first column. If it
                ' returns no row, the ID is not set, the object stays dirty, and the method still
                ' returns True.
                If rd.Read Then

                    config.ID = DBFunction.DBToInt(rd(0))
                    config.ClearDirty()
                End If
            Else
                sql = "EXECUTE PROCEDURE SC_UPD("
                sql = sql & DBFunction.IntToDB(config.ID) & ", "
                sql = sql & DBFunction.StringToDB(config.Username, False, False, True) & ", "
                sql = sql & DBFunction.StringToDB(config.Pwd, False, False, True) & ", "
                sql = sql & DBFunction.DecimalToDB(config.Credit) & ", "
                sql = sql & DBFunction.StringToDB(config.CLI, False, True, True) & ", "
                sql = sql & DBFunction.TimeStampToDB(config.LastUpdated) & ", "
                sql = sql & DBFunction.DecimalToDB(config.CreditPerSMS) & ", "
                sql = sql & DBFunction.DecimalToDB(config.ReminderCreditLevel) & ", "
                sql = sql & DBFunction.StringToDB(config.RemindStaffCode, False, True, True) & ", "
                sql = sql & DBFunction.IntToDB(config.RemindStaffID) & ", "
                sql = sql & DBFunction.IntToDB(config.TTLMinutes) & ", "
                sql = sql & DBFunction.StringToDB(config.API, False, True, True) & ", "
                sql = sql & DBFunction.IntToDB(config.MsgConcatLevel)
                sql = sql & ") "
                hdl.executeCmd(sql)
                config.ClearDirty()
            End If
        Catch ex As Exception
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:SaveConfig: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        ' True is returned on every path that does not throw; failures reach the caller only as
        ' exceptions.
        Return True
    End Function

    ''' <summary>
    ''' Every matching row is collected, and only the first one is returned, or Nothing when none
    ''' match. The SMS_ID filter should match at most one row.
    ''' </summary>
    Public Shared Function GetByID(ByVal smsid As Integer) As SMS
        Dim hdl As IDBHandler
        Dim sql As String
        Dim result As New SMSs
        Try
            sql = "SELECT * FROM SMS WHERE SMS.SMS_ID = {0}"
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            ' The {0} placeholder receives the IntToDB form of the ID.
            sql = String.Format(sql, DBFunction.IntToDB(smsid))
            Dim rd As IDataReader = hdl.executeQry(sql)
            While rd.Read
                result.Add(makeSMS(rd))
            End While
        Catch ex As Exception
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:GetInbox: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        If result.Count > 0 Then
            Return result(0)
        End If
        Return Nothing
    End Function
    Public Shared Function GetByApptID(ByVal apptid As Integer) As SMSs
        Dim hdl As IDBHandler
        Dim sql As String
        Dim result As New SMSs
        Try
            ' Returns every SMS linked to the appointment. An empty collection, not Nothing, means
            ' there are none.
            sql = "SELECT * FROM SMS WHERE SMS.SMS_APPOINTMENT_ID =  " & DBFunction.IntToDB(apptid)
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            sql = String.Format(sql, DBFunction.IntToDB(apptid))
            Dim rd As IDataReader = hdl.executeQry(sql)
            While rd.Read
                result.Add(makeSMS(rd))
            End While
        Catch ex As Exception
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:GetInbox: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try


        Return result
    End Function

    Public Shared Function GetByRecallID(ByVal recallid As Integer) As SMSs
        Dim hdl As IDBHandler
        Dim sql As String
        Dim result As New SMSs
        Try
            ' Returns every SMS linked to the recall. The collection is empty when there are none.
            sql = "SELECT * FROM SMS WHERE SMS.SMS_RECALL_ID =  " & DBFunction.IntToDB(recallid)
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            sql = String.Format(sql, DBFunction.IntToDB(recallid))
            Dim rd As IDataReader = hdl.executeQry(sql)
            While rd.Read
                result.Add(makeSMS(rd))
            End While
        Catch ex As Exception
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:GetInbox: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        Return result
    End Function
    Public Shared Function GetByActionID(ByVal actionid As Integer) As SMSs
        Dim hdl As IDBHandler
        Dim sql As String
        Dim result As New SMSs
        Try
            ' Returns every SMS linked to the action. The collection is empty when there are none.
            sql = "SELECT * FROM SMS WHERE SMS.SMS_ACTION_ID =  " & DBFunction.IntToDB(actionid)
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            sql = String.Format(sql, DBFunction.IntToDB(actionid))
            Dim rd As IDataReader = hdl.executeQry(sql)
            While rd.Read
                result.Add(makeSMS(rd))
            End While
        Catch ex As Exception
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:GetInbox: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        Return result
    End Function
    Public Shared Function GetUnDelivered(Optional ByVal skiplastfewdays As Integer = 0) As SMSs
        Dim hdl As IDBHandler
        Dim sql As String
        Dim result As New SMSs
        Try
            ' Selects messages that are not deleted, have been sent, and have no credit charged,
            ' whether the column is NULL or 0.
            sql = "SELECT * FROM SMS WHERE SMS_ISDEL='0' AND SMS.SMS_SENTDATETIME IS NOT NULL AND (SMS.SMS_CRCHARGED IS NULL OR SMS_CRCHARGED = 0) "
            ' A positive skiplastfewdays keeps only messages sent at least that many days before
            ' the current moment, including the time of day. With 3, the filter is "sent at or
            ' before now minus 72 hours". A value of 0 or below adds no limit.
            If skiplastfewdays > 0 Then
                sql = sql & " AND SMS.SMS_SENTDATETIME <= " & DBFunction.TimeStampToDB(Now.AddDays(-1 * skiplastfewdays))
            End If
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rd As IDataReader = hdl.executeQry(sql)
            While rd.Read
                result.Add(makeSMS(rd))
            End While
        Catch ex As Exception
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:GetUnDelivered: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        Return result
    End Function

    Public Shared Function GetUnSent() As SMSs
        Dim hdl As IDBHandler
        Dim sql As String
        Dim result As New SMSs
        Try
            ' Selects undeleted, unsent messages created strictly after midnight at the start of
            ' yesterday. The escaped slashes in "yyyy\/MM\/dd" make the separators literal "/"
            ' whatever the current culture's date separator is. A row created exactly at that
            ' midnight is excluded by the ">".
            sql = "SELECT * FROM SMS WHERE  SMS_ISDEL='0' AND SMS.SMS_SENTDATETIME IS NULL  and SMS.SMS_CREATEDATETIME > '" & Today.AddDays(-1).ToString("yyyy\/MM\/dd") & "'"
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rd As IDataReader = hdl.executeQry(sql)
            While rd.Read
                result.Add(makeSMS(rd))
            End While
        Catch ex As Exception
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:GetUnSent: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Saves every message in the collection through one shared handler, so each save goes through
    ''' the same connection and the same rollback point.
    ''' </summary>
    Public Shared Function SaveSMS(ByVal colsms As SMSs) As Boolean
        Dim hdl As IDBHandler
        Try
            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim result As Boolean = True
            Dim obj As New Correspondence
            For Each _sms As SMS In colsms
                ' The If yields 1 or 0, which is converted back to Boolean. AndAlso stops calling
                ' SaveSMS once result is False, and the check below throws at that point, so the
                ' Catch's rollback runs.
                result = If(result AndAlso SaveSMS(_sms, hdl), 1, 0)
                If result = False Then
                    Throw New Exception("Data could not be saved.")
                End If
            Next
        Catch ex As Exception
            ' The rollback is issued on the handler that every message in the batch was saved
            ' through.
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:SaveConfig: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' When hdl is supplied, the caller owns it. This method neither rolls it back nor frees it,
    ''' and leaves both to the caller, as the batch overload does. Without hdl, the method borrows
    ''' and frees its own handler.
    ''' </summary>
    Public Shared Function SaveSMS(ByVal obj As SMS, Optional ByVal hdl As IDBHandler = Nothing) As Boolean
        Dim localHandler As IDBHandler
        Dim sql As String
        Try
            ' Returning here also skips the correspondence step below, so a clean message never
            ' creates a Correspondence record.
            If obj.IsDirty = False Then Return True
            If hdl Is Nothing Then
                localHandler = DBPoolHandlerFactory.GetInstance.getNewHandler
            Else
                localHandler = hdl
            End If
            ' SMS_INS returns the new key in its first column. The arguments are positional and
            ' must match the procedure's parameter order.
            If obj.IsNew Then
                sql = "SELECT * FROM SMS_INS ("
                sql = sql & DBFunction.StringToDB(obj.Phone, False, True, True) & ", "
                sql = sql & DBFunction.StringToDB(obj.Msg, False, False, True) & ", "
                sql = sql & DBFunction.IntToDB(obj.PatID) & ", "
                sql = sql & DBFunction.StringToDB(obj.ToName, False, True, True) & ", "
                sql = sql & DBFunction.IntToDB(obj.LinkID) & ", "
                sql = sql & DBFunction.StringToDB(obj.MessageID, False, True, True) & ", "
                sql = sql & DBFunction.BoolToDB(obj.IsAutoSMS) & ", "
                sql = sql & DBFunction.StringToDB(obj.StaffCode, False, True, True) & ", "
                sql = sql & DBFunction.TimeStampToDB(obj.SentDT) & ", "
                sql = sql & DBFunction.TimeStampToDB(obj.QueuedDT) & ", "
                sql = sql & DBFunction.TimeStampToDB(obj.DeliveredOn) & ", "
                sql = sql & DBFunction.StringToDB(obj.ErrorMsg, False, True, True) & ", "
                sql = sql & DBFunction.StringToDB(obj.ErrorCode, False, True, True) & ", "
                sql = sql & DBFunction.StringToDB(obj.StatusCode, False, True, True) & ", "
                sql = sql & DBFunction.StringToDB(obj.StatusMsg, False, True, True) & ", "
                sql = sql & DBFunction.BoolToDB(obj.IsReply) & ", "
                sql = sql & DBFunction.DecimalToDB(obj.CreditCharged) & ", "
                sql = sql & DBFunction.BoolToDB(obj.IsDeleted) & ", "
                sql = sql & DBFunction.StringToDB(obj.GatewayMsgID, False, False, True) & ", "
                sql = sql & DBFunction.IntToDB(obj.AppID) & ", "
                sql = sql & DBFunction.IntToDB(obj.RecallID) & ", "
                sql = sql & DBFunction.IntToDB(obj.SysPrefID)
                sql = sql & ") "

                Dim rd As IDataReader
                rd = localHandler.executeQry(sql)
                If rd.Read Then
                    obj.ID = DBFunction.DBToInt(rd(0))
                    obj.ClearDirty()
                End If
            Else
                ' SMS_UPD takes the ID first and has one more argument than the insert: IsSeen,
                ' placed between QueuedDT and DeliveredOn. Any new field has to be inserted at the
                ' matching position in each list.
                sql = "EXECUTE PROCEDURE SMS_UPD ("
                sql = sql & DBFunction.IntToDB(obj.ID) & ", "
                sql = sql & DBFunction.StringToDB(obj.Phone, False, True, True) & ", "
                sql = sql & DBFunction.StringToDB(obj.Msg, False, False, True) & ", "
                sql = sql & DBFunction.IntToDB(obj.PatID) & ", "
                sql = sql & DBFunction.StringToDB(obj.ToName, False, True, True) & ", "
                sql = sql & DBFunction.IntToDB(obj.LinkID) & ", "
                sql = sql & DBFunction.StringToDB(obj.MessageID, False, True, True) & ", "
                sql = sql & DBFunction.BoolToDB(obj.IsAutoSMS) & ", "
                sql = sql & DBFunction.StringToDB(obj.StaffCode, False, True, True) & ", "
                sql = sql & DBFunction.TimeStampToDB(obj.SentDT) & ", "
                sql = sql & DBFunction.TimeStampToDB(obj.QueuedDT) & ", "
                sql = sql & DBFunction.BoolToDB(obj.IsSeen) & ", "

                sql = sql & DBFunction.TimeStampToDB(obj.DeliveredOn) & ", "
                sql = sql & DBFunction.StringToDB(obj.ErrorMsg, False, True, True) & ", "
                sql = sql & DBFunction.StringToDB(obj.ErrorCode, False, True, True) & ", "
                sql = sql & DBFunction.StringToDB(obj.StatusCode, False, True, True) & ", "
                sql = sql & DBFunction.StringToDB(obj.StatusMsg, False, True, True) & ", "
                sql = sql & DBFunction.BoolToDB(obj.IsReply) & ", "
                sql = sql & DBFunction.DecimalToDB(obj.CreditCharged) & ", "
                sql = sql & DBFunction.BoolToDB(obj.IsDeleted) & ", "
                sql = sql & DBFunction.StringToDB(obj.GatewayMsgID, False, False, True) & ", "
                sql = sql & DBFunction.IntToDB(obj.AppID) & ", "
                sql = sql & DBFunction.IntToDB(obj.RecallID) & ", "
                sql = sql & DBFunction.IntToDB(obj.SysPrefID)
                sql = sql & ") "
                localHandler.executeCmd(sql)
                obj.ClearDirty()
            End If
        Catch ex As Exception
            ' Only a handler borrowed inside this call is rolled back. A lent handler is left for
            ' its owner's Catch.
            If hdl Is Nothing Then
                localHandler.rollbackTransaction()
            End If
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:SaveConfig: " & ex.Message)
            Throw ex
        Finally
            If hdl Is Nothing Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(localHandler)
            End If
        End Try

        ' Runs only after the SMS save has finished and the handler has been released. The
        ' Correspondence is stored separately through CorrespondenceDBLayer, and an exception
        ' there reaches the caller even though the SMS row is already written.
        If obj.CreateCorrespondence AndAlso obj.PatID > 0 Then
            Dim corrObj As New Correspondence
            With corrObj
                .BeginEdit()
                .Active = True
                .DocumentDate = obj.SentDT
                .CorrDate = obj.SentDT
                .CorrespondenceType = "SMS"
                .CorrIsLetter = ""
                .Data = obj.Msg
                .IsSent = True
                .PatientID = obj.PatID
                ' The document's seen state is copied from whether the SMS was sent.
                .DocumentIsSeen = obj.IsSent
                ' A staff ID of zero or below is stored as -1. For example, StaffID 0 becomes -1,
                ' while 15 stays 15.
                If obj.StaffID > 0 Then
                    .StaffID = obj.StaffID
                Else
                    .StaffID = -1
                End If
                .SavedByCode = obj.StaffCode
                .SeenByStaffCode = obj.StaffCode
                .SeenByStaffID = obj.StaffID
                .SeenByStaffKey = obj.StaffKey
                .SeenDate = obj.SentDT
                .SeenTime = obj.SentDT
                .EndEdit()
                CorrespondenceDBLayer.save(corrObj)
                ' Clearing the flag stops a later SaveSMS of the same object from creating a
                ' second Correspondence.
                obj.ClearCreateCorrespondence()
            End With
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps one reader row to an SMS by column name, so every query passed here must return all of
    ''' these columns. Every caller uses SELECT * FROM SMS. The recipient name is read from the
    ''' PATIENT_NAME column.
    ''' </summary>
    Public Shared Function makeSMS(ByVal reader As IDataReader) As SMS
        Dim obj As New SMS
        With obj
            .ID = DBFunction.DBToInt(reader("SMS_ID"))
            .Phone = DBFunction.DBtoString(reader("SMS_PHONE"))
            .Msg = DBFunction.DBtoString(reader("SMS_MESSAGE"))
            .PatID = DBFunction.DBToInt(reader("PATIENT_ID"))
            .LinkID = DBFunction.DBToInt(reader("SMS_LINKTOID"))

            .TemplateID = DBFunction.DBToInt(reader("SMS_TEMPLATEID"))
            .MessageID = DBFunction.DBtoString(reader("SMS_MESSAGEID"))
            .IsSeen = DBFunction.DBToBool(reader("SMS_ISSEEN"))
            .ToName = DBFunction.DBtoString(reader("PATIENT_NAME"))
            .SentDT = DBFunction.DBToTimeStamp(reader("SMS_SENTDATETIME"))
            .QueuedDT = DBFunction.DBToTimeStamp(reader("SMS_QDATETIME"))
            .StaffCode = DBFunction.DBtoString(reader("SMS_STAFFCODE"))
            .IsAutoSMS = DBFunction.DBToBool(reader("SMS_ISCONF"))
            .DeliveredOn = DBFunction.DBToTimeStamp(reader("SMS_DELIVEREDDATETIME"))
            .ErrorMsg = DBFunction.DBtoString(reader("SMS_ERRMSG"))
            .ErrorCode = DBFunction.DBtoString(reader("SMS_ERRCODE"))
            .StatusCode = DBFunction.DBtoString(reader("SMS_STATUSCODE"))
            .StatusMsg = DBFunction.DBtoString(reader("SMS_STATUSMSG"))
            .IsReply = DBFunction.DBToBool(reader("SMS_ISREPLY"))
            .CreditCharged = DBFunction.DBToDecimal(reader("SMS_CRCHARGED"))
            .IsDeleted = DBFunction.DBToBool(reader("SMS_ISDEL"))
            .AppID = DBFunction.DBToInt(reader("SMS_APPOINTMENT_ID"))
            .GatewayMsgID = DBFunction.DBtoString(reader("SMS_GATEWAYMSGID"))
            .RecallID = DBFunction.DBToInt(reader("SMS_RECALL_ID"))
            .Createdttm = DBFunction.DBToTimeStamp(reader("SMS_CREATEDATETIME"))
            .Actionid = DBFunction.DBToInt(reader("SMS_ACTION_ID"))
            .SysPrefID = DBFunction.DBToInt(reader("SYSTEM_PREFERENCE_ID"))

            ' Marks the mapped object as clean, so SaveSMS returns early for it unless something
            ' sets it dirty again.
            .SetDirty = False
        End With
        Return obj
    End Function
    ''' <summary>
    ''' With isSent True, the search covers the sent time from the start of dtfrom's day to the end
    ''' of dtto's day, through the TimeRange options. With isSent False, it runs a parameterised
    ''' query on the creation time.
    ''' </summary>
    Public Shared Function searchSMS(ByVal isSent As Boolean, ByVal dtfrom As Date, ByVal dtto As Date) As SMSs
        Dim hdl As IDBHandler
        Dim sql As String
        Dim result As New SMSs
        Try
            sql = "SELECT * FROM SMS WHERE SMS.SMS_SENTDATETIME >= {0} AND SMS.SMS_SENTDATETIME <= {1}  "

            hdl = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim rd As IDataReader
            If isSent Then
                sql = String.Format(sql, DBFunction.TimeStampToDB(dtfrom, DBFunction.TimeRange.StartOfTheDay), DBFunction.TimeStampToDB(dtto, DBFunction.TimeRange.EndOfTheDay))
                rd = hdl.executeQry(sql)
            Else
                ' Unsent messages have no sent time, so the range is taken on the time they were made.
                Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdl.getCommand()
                cmd.CommandText = "SELECT * FROM SMS WHERE SMS.SMS_SENTDATETIME IS NULL AND SMS.SMS_CREATEDATETIME >= @DTFROM AND SMS.SMS_CREATEDATETIME < @DTTO"
                FBDBFunction.AddParam(cmd, "@DTFROM", dtfrom.Date)
                ' The upper bound is exclusive and set to the next midnight, so all of dtto's day
                ' is included. For a dtto of 15:30 on day D, .Date gives midnight of D, and adding
                ' one day gives midnight of D+1.
                FBDBFunction.AddParam(cmd, "@DTTO", dtto.Date.AddDays(1))
                rd = hdl.executeQry(cmd)
            End If
            While rd.Read
                result.Add(makeSMS(rd))
            End While
        Catch ex As Exception
            hdl.rollbackTransaction()
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "SMSDBLayer:searchSMS: " & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns Nothing when SMS_CONFIG has no row or the column holds a database NULL. The handler
    ''' is freed inside the Try on success. On failure it is freed with an extra True argument and
    ''' the exception is rethrown.
    ''' </summary>
    Public Shared Function GetLastSMSReply() As Date?
        Dim result As Date?
        Dim hdl As IDBHandler = Nothing
        hdl = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            ' The CType cast requires the handler to return a Firebird reader; any other reader
            ' type raises an InvalidCastException, which the Catch handles.
            Dim rd = CType(hdl.executeQry("select SC_LASTREPLYCHECK from SMS_CONFIG"), FirebirdSql.Data.FirebirdClient.FbDataReader)
            If rd.Read Then
                result = FBDBFunction.DBToNullTimestamp(rd(0))
            End If

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl, True)
            Throw
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Writes dt through a bound parameter rather than joined text. There is no WHERE clause, so
    ''' every SMS_CONFIG row receives the value.
    ''' </summary>
    Public Shared Sub UpdateLastSMSReply(ByVal dt As Date?)
        Dim hdl As IDBHandler = Nothing
        hdl = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Try
            Dim cmd = CType(hdl.getCommand(), FirebirdSql.Data.FirebirdClient.FbCommand)
            cmd.CommandText = "update SMS_CONFIG set SC_LASTREPLYCHECK=@SC_LASTREPLYCHECK"
            FBDBFunction.AddParam(cmd, "@SC_LASTREPLYCHECK", dt)

            hdl.executeCmd(cmd)
            ' The handler is freed only after the command succeeds. On failure, the Catch frees it
            ' with the True argument instead.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdl, True)
            Throw
        End Try
    End Sub
End Class
