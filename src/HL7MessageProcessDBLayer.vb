' Stores and loads pathology observation requests, their result rows and the HL7 message
' bookkeeping in a Firebird database. Every method takes a handler from the shared pool, builds
' SQL text with the DBFunction formatters, runs it, and gives the handler back. On import,
' saveResults inserts each request through PD_PORQ_INSERT and then that request's result rows
' through PD_PORS_INSERT, using the id the procedure returns. The readers join requests to results
' ordered by request id and merge consecutive rows into one request object through setReqObject
' and setResultObject. Several query templates carry {0}/{1}/{2} slots, and getQuickGet fills them
' with the select list, an extra filter and a trailing clause.
Imports System.text
Imports System.Text.RegularExpressions
Imports HWSCommon
Imports HWSCommon.DBFunction
Imports FirebirdSql.Data.FirebirdClient
Imports HWSCommon.ErrorHandler
Imports System.Diagnostics

Public Class HL7MessageProcessDBLayer

    ''' <summary>
    ''' Shared pattern used by setResultObject to find a blood group in free text. BG must start
    ''' with A, B or O and then takes letters, parentheses and spaces greedily, so "Blood Group  A
    ''' Rh(D) Positive." captures "A Rh(D) Positive" and stops at the full stop.
    ''' </summary>
    Private Shared bgregex As New System.Text.RegularExpressions.Regex("Blood Group\s+(?<BG>[ABO][A-Za-z() ]*)")
#Region "Delete Results"

    ''' <summary>
    ''' Removes a request and the rows that hang off it. Nothing happens for a null request or an ID
    ''' of zero or less.
    ''' </summary>
    Public Shared Sub delete(ByVal rq As HL7RequestDBObject)

        Dim sql As String
        Dim hdlr As IDBHandler
        If Not rq Is Nothing Then
            If rq.ID > 0 Then
                Try
                    ' The three deletes run in order: measurements, then result rows, then the
                    ' request row itself, so dependent rows are gone before their parent. Each
                    ' delete is a separate command, so a failure part way leaves the earlier
                    ' deletes already executed.
                    hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
                    sql = "delete from patient_measurements where patient_measurements.PORQ_ID = {0}"
                    hdlr.executeCmd(String.Format(sql, rq.ID))
                    sql = "delete from PD_PATIENT_OBSERVATION_RESULT where PD_PATIENT_OBSERVATION_RESULT.PD_PORQ_ID = {0}"
                    hdlr.executeCmd(String.Format(sql, rq.ID))
                    sql = "delete from PD_PATIENT_OBSERVATION_REQUEST where PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = {0}"
                    hdlr.executeCmd(String.Format(sql, rq.ID))
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
                Catch ex As Exception
                    ' The handler is returned with the True flag, unlike the success path. The
                    ' caller sees only a generic message; the database error text goes to the
                    ' trace switch.
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
                    Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: delete " & ex.Message)
                    Throw New Exception("Could not delete pathology result!")
                End Try
            End If
        End If
    End Sub

#End Region

#Region "Complete Actions"

    ''' <summary>
    ''' Records one incoming message file through PD_MSG_DETAILS_INSERT. The arguments are the file
    ''' name id, the control id and the patient count, in that order.
    ''' </summary>
    Public Shared Sub saveMessageDetails(ByVal fileNameID As String, ByVal fileControlID As String, ByVal noPat As Integer)

        Dim hdlr As IDBHandler

        Dim sql As String = "execute procedure PD_MSG_DETAILS_INSERT("

        sql += StringToDB(fileNameID) & ","
        sql += StringToDB(fileControlID) & ","
        ' The count is appended as plain digits, so ("F1","C9",3) ends as "...(<F1 literal>,<C9
        ' literal>,3)".
        sql &= noPat
        sql += ")"

        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: saveMessageDetails " & ex.Message)
            Throw New Exception("Could not save Message Details!")
        End Try


    End Sub


    ''' <summary>
    ''' Asks the PORQ_MAKE_ACTIVE procedure to flag request id as active. The id goes into the text
    ''' as digits. Failures are traced and rethrown as a generic exception.
    ''' </summary>
    Public Shared Sub makeActive(ByVal id As Integer)

        Dim hdlr As IDBHandler

        Dim sql As String = "execute procedure PORQ_MAKE_ACTIVE(" & id & ")"

        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: makeActive " & ex.Message)
            Throw New Exception("Could not save make result active!")
        End Try


    End Sub

    ''' <summary>
    ''' Mirror of makeActive that calls PORQ_MAKE_INACTIVE for the given request id, with the same
    ''' handler and error handling.
    ''' </summary>
    Public Shared Sub makeInActive(ByVal id As Integer)

        Dim hdlr As IDBHandler

        Dim sql As String = "execute procedure PORQ_MAKE_INACTIVE(" & id & ")"

        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: makeActive " & ex.Message)
            Throw New Exception("Could not save make result inactive!")
        End Try


    End Sub


    ''' <summary>
    ''' Writes one PD_MSG_PROCESSED_INSERT row per request in the collection. All rows share the
    ''' collection's FileName, and each adds its own control id, provider number and request ID. An
    ''' empty collection issues no commands.
    ''' </summary>
    Public Shared Sub saveProcessedMessage(ByVal coll As HL7RequestDBObjectCollection)

        Dim i As Integer
        Dim hdlr As IDBHandler
        Dim sql As String

        Try
            For i = 0 To coll.Count - 1

                ' A fresh handler is taken and freed on every pass. If a pass fails, the catch
                ' returns only the handler of that pass, with the True flag; rows from earlier
                ' passes stay written.
                hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
                sql = "execute procedure PD_MSG_PROCESSED_INSERT("

                sql += StringToDB(coll.FileName) & ","
                sql += StringToDB(coll(i).MessageControlID) & ","
                sql += StringToDB(coll(i).RefDoctorProviderNo) & ","
                sql += IntToDB(coll(i).ID)
                sql += ")"
                hdlr.executeCmd(sql)
                DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)

            Next
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: saveProcessedMessage " & ex.Message)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw New Exception("Could not process HL7 message data!")
        End Try

    End Sub

    ''' <summary>
    ''' Saves only the requests whose isDirty is set. Each is stamped with sCode as TaskAuthBy
    ''' first, so PORQ_UPDATE receives the new follow-up authoriser.
    ''' </summary>
    Public Shared Sub updatePORQFollowupRequests(ByVal coll As HL7RequestDBObjectCollection, ByVal sCode As String)

        Dim i As Integer
        Dim req As HL7RequestDBObject
        Try
            For i = 0 To coll.Count - 1
                req = coll(i)
                If coll(i).isDirty Then
                    req.TaskAuthBy = sCode
                    ' The seen-by code passed here is the request's own AuthorisedBy, not sCode.
                    ' Because upd is left False, CheckedBy on the object is not touched.
                    runUpdateCMD(req, req.AuthorisedBy)
                End If
            Next
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: updatePORQRequests " & ex.Message)
            Throw New Exception("Could not update HL7 data!")
        End Try
    End Sub
    ''' <summary>
    ''' Grid overload of the follow-up save. Each GridEX row's DataRow is converted to a request.
    ''' Passing upd True makes runUpdateCMD copy the request's AuthorisedBy into CheckedBy after a
    ''' successful write. A null array does nothing. Errors are rethrown unchanged, whereas the
    ''' collection overload wraps them.
    ''' </summary>
    Public Shared Sub updatePORQFollowupRequests(ByVal myrows() As Janus.Windows.GridEX.GridEXRow, ByVal sCode As String)
        Dim i As Integer
        Dim req As HL7RequestDBObject
        If Not myrows Is Nothing Then
            Try
                For i = 0 To myrows.Length - 1
                    req = CType(myrows.GetValue(i), Janus.Windows.GridEX.GridEXRow).DataRow
                    If req.isDirty Then
                        req.TaskAuthBy = sCode
                        runUpdateCMD(req, req.AuthorisedBy, True)
                    End If
                Next
            Catch ex As Exception
                Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: updatePORQRequests " & ex.Message)
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves dirty requests with sCode as the seen-by code. setTask is applied first, but only when
    ''' Status is non-blank after trimming, so requests with an empty status keep their current task
    ''' flag. The original exception is rethrown.
    ''' </summary>
    Public Shared Sub updatePORQRequests(ByVal coll As HL7RequestDBObjectCollection, ByVal sCode As String, ByVal istask As Boolean)

        Dim i As Integer
        Dim req As HL7RequestDBObject
        Try
            For i = 0 To coll.Count - 1

                If coll(i).isDirty Then
                    req = coll(i)
                    If Trim(req.Status) <> "" Then
                        HL7RequestDBObject.setTask(req, istask)
                    End If
                    runUpdateCMD(coll(i), sCode)
                End If
            Next
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: updatePORQRequests " & ex.Message)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Grid version of the status save. It uses the same dirty and status checks, but passes upd
    ''' True so CheckedBy becomes sCode on each saved row. Failures are wrapped in a generic
    ''' exception.
    ''' </summary>
    Public Shared Sub updatePORQRequests(ByVal myrows() As Janus.Windows.GridEX.GridEXRow, ByVal sCode As String, ByVal istask As Boolean)
        Dim i As Integer
        Dim req As HL7RequestDBObject
        If Not myrows Is Nothing Then
            Try
                For i = 0 To myrows.Length - 1
                    req = CType(myrows.GetValue(i), Janus.Windows.GridEX.GridEXRow).DataRow
                    If req.isDirty Then
                        If Trim(req.Status) <> "" Then
                            HL7RequestDBObject.setTask(req, istask)
                        End If
                        runUpdateCMD(req, sCode, True)
                    End If

                Next
            Catch ex As Exception
                Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: updatePORQRequests " & ex.Message)
                Throw New Exception("Could not update HL7 data!")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Single-request save. It has no isDirty check, so the update always runs. setTask is still
    ''' gated on a non-blank Status.
    ''' </summary>
    Public Shared Sub updatePORQRequests(ByVal rq As HL7RequestDBObject, ByVal sCode As String, ByVal istask As Boolean)
        Try
            If Trim(rq.Status) <> "" Then
                HL7RequestDBObject.setTask(rq, istask)
            End If
            runUpdateCMD(rq, sCode)
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: updatePORQRequests " & ex.Message)
            Throw New Exception("Could not update HL7 data!")
        End Try
    End Sub
    ''' <summary>
    ''' Calls PORQ_STATUS_UPDATE with id, status, authoriser, the task flag and the task authoriser,
    ''' in that order. The object's Status and AuthorisedBy are changed only after the command
    ''' returns, inside BeginEdit/EndEdit, so a failed call leaves the object as it was.
    ''' </summary>
    Public Shared Sub updateStatus(ByVal rq As HL7RequestDBObject, ByVal status As String, ByVal authcode As String, ByVal istask As Boolean, ByVal taskauthcode As String)


        Dim sql As String = "execute procedure PORQ_STATUS_UPDATE ("
        sql += IntToDB(rq.ID) & ", "
        sql += StringToDB(status) & ", "
        sql += StringToDB(authcode) & ", "
        sql += BoolToDB(istask) & ", "
        sql += StringToDB(taskauthcode)
        sql += ")"
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            rq.BeginEdit()
            rq.Status = status
            rq.AuthorisedBy = authcode
            rq.EndEdit()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as updateStatus for PORQ_PRIORITY_UPDATE. Priority and AuthorisedBy are copied
    ''' onto the object only once the procedure has run.
    ''' </summary>
    Public Shared Sub updatePriority(ByVal rq As HL7RequestDBObject, ByVal prio As String, ByVal authcode As String)


        Dim sql As String = "execute procedure PORQ_PRIORITY_UPDATE ("
        sql += IntToDB(rq.ID) & ", "
        sql += StringToDB(prio) & ", "
        sql += StringToDB(authcode)
        sql += ")"
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            rq.BeginEdit()
            rq.Priority = prio
            rq.AuthorisedBy = authcode
            rq.EndEdit()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Marks a request read through PORQ_READ_UPDATE, then sets Read on the object inside an edit
    ''' block. If the command throws, the flag stays unchanged.
    ''' </summary>
    Public Shared Sub markRead(ByVal rq As HL7RequestDBObject)


        Dim sql As String = "execute procedure PORQ_READ_UPDATE ("
        sql += IntToDB(rq.ID)
        sql += ")"
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            rq.BeginEdit()
            rq.Read = True
            rq.EndEdit()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Central writer for a request through PORQ_UPDATE. The eleven arguments are positional and
    ''' must follow the procedure's parameter order: id, request id, patient id, seen flag, seen-by
    ''' code, notes, priority, status, patient-found, follow-up flag and follow-up authoriser.
    ''' </summary>
    Public Shared Sub runUpdateCMD(ByVal rq As HL7RequestDBObject, ByVal sCode As String, Optional ByVal upd As Boolean = False)


        Dim sql As String = "execute procedure PORQ_UPDATE ("
        sql += IntToDB(rq.ID) & ", "
        sql += IntToDB(rq.RequestID) & ", "
        sql += IntToDB(rq.PatID) & ", "
        sql += StringToDB(rq.isSeen) & ", "
        ' isSeen is a string run through CBool, so it must be text CBool accepts, such as "1"
        ' (true) or "0" (false). The seen-by code is sent only for a seen request; otherwise a SQL
        ' null goes in that slot.
        If CBool(rq.isSeen) Then
            sql += StringToDB(sCode) & ", "
        Else
            sql += "null, "
        End If
        sql += StringToDB(rq.Notes) & ", "
        sql += StringToDB(rq.Priority) & ", "
        sql += StringToDB(rq.Status) & ", "
        sql += IntToDB(rq.PatientFound) & ", "
        sql += BoolToDB(rq.InTask) & ", "
        sql += StringToDB(rq.TaskAuthBy)
        sql += ")"
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            ' With upd set, the object's CheckedBy is brought in line with the code just written.
            ' The grid overloads use this to refresh what the grid shows.
            If upd Then
                rq.BeginEdit()
                rq.CheckedBy = sCode
                rq.EndEdit()
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Flags the message row whose PD_MSG_FILE_NAME_ID equals fileName as acknowledged ('1') and
    ''' stores the acknowledgement file name. If no row matches, nothing changes and no error is
    ''' raised here.
    ''' </summary>
    Public Shared Sub updateMessageDetails(ByVal fileName As String, ByVal ackFile As String)

        Dim hdlr As IDBHandler

        Dim sql As String = "update PD_MSG_DETAILS set PD_MSG_ACK_SENT = '1'" & _
        ",PD_MSG_ACK_FILE_NAME = " & StringToDB(ackFile)
        sql += " where PD_MSG_FILE_NAME_ID = " & StringToDB(fileName)
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: updateMessageDetails " & ex.Message)
            Throw New Exception("Could not update Message Details!")
        End Try
    End Sub

    ''' <summary>
    ''' Sets PORQ_SHOW_ALL to '1' for one request; nothing clears it back in this class.
    ''' setReqObject reads the column into showAll.
    ''' </summary>
    Public Shared Sub updateShowAll(ByVal id As Integer)

        Dim hdlr As IDBHandler

        Dim sql As String = "update PD_PATIENT_OBSERVATION_REQUEST set PORQ_SHOW_ALL = '1'"
        sql += " where PD_PORQ_ID = " & id
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: updateShowAll " & ex.Message)
            Throw New Exception("Could not update Message Details!")
        End Try
    End Sub

    ''' <summary>
    ''' Imports a parsed message. Each request goes to the selectable procedure PD_PORQ_INSERT and
    ''' each of its results to PD_PORS_INSERT, all on one pooled handler. The return value counts
    ''' requests whose insert did not report -9999.
    ''' </summary>
    Public Shared Function saveResults(ByVal resColl As HL7RequestDBObjectCollection) As Integer

        ' ASCIIEncoding turns each character outside 7-bit ASCII into '?', so the blobs written
        ' below hold ASCII bytes only.
        Dim c As New ASCIIEncoding
        Dim cmd As FbCommand
        Dim patientsImported As Integer = 0
        Dim i As Integer
        Dim hdlr As IDBHandler

        Try

            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            For i = 0 To resColl.Count - 1

                ' PD_PORQ_INSERT takes 34 positional arguments: 33 literals built here, followed
                ' by the @PittBlob parameter. Adding or moving a field means changing the
                ' procedure signature in step.
                Dim sql As String = "SELECT * FROM PD_PORQ_INSERT("
                sql += IntToDB(resColl(i).ID) & ","
                sql += DateToDB(resColl(i).ObsDate) & ","
                sql += TimeToDB(resColl(i).ObsTime) & ","
                sql += StringToDB(resColl(i).FillerOrderNo) & ","

                sql += StringToDB(resColl(i).RefDoctorLName) & ","
                sql += StringToDB(resColl(i).RefDoctorFName) & ","
                sql += StringToDB(resColl(i).RefDoctorMName) & ","
                sql += StringToDB(resColl(i).RefDoctorTitle) & ","
                sql += StringToDB(resColl(i).RefDoctorProviderNo) & ","

                sql += StringToDB(resColl(i).RefPatient.LastName) & ","
                sql += StringToDB(resColl(i).RefPatient.FirstName) & ","
                sql += StringToDB(resColl(i).RefPatient.MiddleInitial) & ","
                sql += StringToDB(resColl(i).RefPatient.Title) & ","
                sql += DateToDB(resColl(i).RefPatient.DOB) & ","
                sql += StringToDB(resColl(i).RefPatient.medicare) & ","

                sql += DateToDB(resColl(i).MessageDate) & ","
                sql += TimeToDB(resColl(i).MessageTime) & ","
                sql += StringToDB(resColl(i).MessageControlID) & ","
                sql += StringToDB(resColl(i).MessageSequenceNo) & ","

                sql += StringToDB(resColl(i).UniversalSrvIDIdentifier) & ","
                sql += StringToDB(resColl(i).UniversalSrvIDText) & ","
                sql += StringToDB(resColl(i).UniversalSrvIDCoding) & ","
                sql += StringToDB(resColl.FileName) & ","
                sql += StringToDB(resColl.FileControl) & ","
                sql += StringToDB(resColl(i).ResultInterpreter) & ","
                sql += StringToDB(resColl(i).RefPatient.sex) & ","
                sql += StringToDB(resColl(i).RefPatient.rAddr.addr1) & ","
                sql += StringToDB(resColl(i).RefPatient.rAddr.addr2) & ","
                sql += StringToDB(resColl(i).RefPatient.rAddr.suburb) & ","
                sql += StringToDB(resColl(i).RefPatient.rAddr.state) & ","
                sql += StringToDB(resColl(i).RefPatient.rAddr.pCode) & ","
                ' With no matched system patient the procedure receives -1 in the system patient
                ' slot instead of a null.
                If resColl(i).SystemPatient Is Nothing Then
                    sql += IntToDB(-1) & ","
                Else
                    sql += IntToDB(resColl(i).SystemPatient.ID) & ","
                End If
                sql += IntToDB(resColl(i).PatientFound) & ","

                sql += "@PittBlob)"

                ' The parameter list is cleared before @PittBlob is added. If getCommand hands
                ' back a command already used on this handler, clearing drops the blob from the
                ' previous request.
                cmd = hdlr.getCommand
                cmd.Parameters.Clear()
                cmd.CommandText = sql
                cmd.CommandType = CommandType.Text
                ' A blank or whitespace-only Pitt text is stored as no value rather than as an
                ' empty byte array.
                If Trim(resColl(i).RequestPittData) = "" Then
                    cmd.Parameters.Add("@PittBlob", FbDbType.Binary).Value = Nothing
                Else
                    cmd.Parameters.Add("@PittBlob", FbDbType.Binary).Value = c.GetBytes(resColl(i).RequestPittData)
                End If
                Dim reader As IDataReader = hdlr.executeQry(cmd)
                Dim pid As Integer

                pid = -1
                ' The first column of the first returned row is the new request id. If no row
                ' comes back, pid stays -1.
                If reader.Read Then
                    pid = reader(0)
                End If
                ' A returned -9999 means this request is not counted and none of its results are
                ' inserted. Any other value, including -1, links the result rows to that id.
                ' Example: three requests, one returning -9999, gives a return value of 2.
                If pid <> -9999 Then
                    patientsImported += 1
                    Dim j As Integer
                    For j = 0 To resColl(i).Results.Count - 1
                        ' PD_PORS_INSERT takes 13 arguments. The observation value travels as the
                        ' @ObsValueBlob parameter in the twelfth position, between result status
                        ' and abnormal flag.
                        sql = "execute procedure PD_PORS_INSERT("
                        sql += IntToDB(pid) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXID) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXValueType) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXObsIdentifier) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXObsIdentifierText) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXObsIdentifierCoding) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXUnitsIdentifier) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXUnitsText) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXUnitsCoding) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXReferencesRange) & ","
                        sql += StringToDB(resColl(i).Results(j).ResOBXResultStatus) & ","

                        sql += "@ObsValueBlob,"
                        sql += StringToDB(resColl(i).Results(j).ResOBXAbnormalFlag)
                        sql += ")"

                        cmd = hdlr.getCommand
                        cmd.Parameters.Clear()
                        cmd.CommandText = sql
                        cmd.CommandType = CommandType.Text
                        If Trim(resColl(i).Results(j).ResOBXObsValue) = "" Then
                            cmd.Parameters.Add("@ObsValueBlob", FbDbType.Binary).Value = Nothing
                        Else
                            cmd.Parameters.Add("@ObsValueBlob", FbDbType.Binary).Value = c.GetBytes(resColl(i).Results(j).ResOBXObsValue)
                        End If


                        hdlr.executeCmd(cmd)
                    Next
                End If
            Next
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)

            Return patientsImported

        Catch ex As Exception
            ' Any failure frees the shared handler with the True flag and throws a generic
            ' message. Rows already inserted for earlier requests are not removed by this method.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: saveResults " & ex.Message)

            Throw New Exception("Could not save pathology results! (HL7MessageProcessDBLayer)")

        End Try

    End Function

    ''' <summary>
    ''' Loads the pathology task for a request on demand and returns the same object. Once HasLoaded
    ''' is set, only a task that is neither loaded nor new is filled by its task id. Otherwise the
    ''' first task found for this request id and the Pathology type is attached. If none is found,
    ''' Tsk is left unchanged, yet HasLoaded is still set, so the lookup is not repeated.
    ''' </summary>
    Public Shared Function Fill(ByVal obj As HL7RequestDBObject) As HL7RequestDBObject
        If obj.HasLoaded Then
            If Not obj.Tsk.HasLoaded AndAlso Not obj.Tsk.IsNew Then
                TaskDBlayer.FillByTaskID(obj.Tsk)
            End If
        Else
            Dim objTasks As Tasks = TaskDBlayer.GetByFKIDAndType(obj.ID, Task.Type.Pathology)

            If objTasks.Count > 0 Then
                obj.Tsk = objTasks(0)
            End If
            obj.HasLoaded = True
        End If
        Return obj
    End Function

#End Region

    ''' <summary>
    ''' Counts a patient's requests not marked seen, meaning the flag is null or anything other than
    ''' '1'. Errors are only traced and give 0. The Finally block returns the handler on both paths.
    ''' </summary>
    Public Shared Function GetPendingRequestsbyPatID(ByVal id As Integer) As Integer

        Dim count As Integer = 0
        Dim hdlr As IDBHandler
        Dim sql As String = "select count(*) from PD_PATIENT_OBSERVATION_REQUEST where PATIENT_ID = {0} and (PATIENT_OBS_MARKED_SEEN is null or PATIENT_OBS_MARKED_SEEN <> '1')"
        sql = String.Format(sql, id)
        Dim reader As IDataReader
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = hdlr.executeQry(sql)
            If reader.Read Then
                count = reader(0)
            End If
        Catch ex As Exception

            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: GetPendingRequestsbyPatID " & ex.Message)
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try

        Return count

    End Function

    ''' <summary>
    ''' Overwrites the display text of one request's test name (PATIENT_OBS_UNIV_SRV_ID_TEXT). The
    ''' handler is returned in Finally and the error is rethrown after tracing.
    ''' </summary>
    Public Shared Function UpdatePathName(ByVal id As Integer, ByVal name As String)
        Dim hdlr As IDBHandler

        Dim sql As String = "update PD_PATIENT_OBSERVATION_REQUEST set PATIENT_OBS_UNIV_SRV_ID_TEXT = " & StringToDB(name) & " where PD_PORQ_ID = " & id

        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            hdlr.executeCmd(sql)
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: UpdatePathName " & ex.Message)
            Throw
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try

    End Function
    ''' <summary>
    ''' Loads a patient's seen letter-type requests (PORQ_LETTER_TYPE '2' or '9') with their results
    ''' and any category 2 task. The join yields one row per result, so the loop below folds rows
    ''' into requests.
    ''' </summary>
    Public Shared Function getSavedLettersbyPatID(ByVal id As Integer, ByVal all As Boolean) As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String

        sql = " select * from PD_PATIENT_OBSERVATION_REQUEST left outer join PD_PATIENT_OBSERVATION_REsult "
        sql += " on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = PD_PATIENT_OBSERVATION_REsult.PD_PORQ_ID "
        sql += " left join task on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = task.TASK_FKID "
        sql += " and task.TASKCATEGORY = " + DBFunction.IntToDB(2)
        sql += " where "
        sql += " PD_PATIENT_OBSERVATION_REQUEST.PATIENT_OBS_MARKED_SEEN = '1' "
        sql += " and PATIENT_ID = " + DBFunction.IntToDB(id)
        sql += " and (PORQ_LETTER_TYPE = '2' or PORQ_LETTER_TYPE = '9')"
        If Not all Then
            ' The cutoff is one year before today. The backslash-escaped slashes keep a literal
            ' '/' in the date text whatever the culture's date separator is.
            sql += " and PD_PATIENT_OBSERVATION_REQUEST.PATIENT_OBS_DATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "'"
        End If
        sql += " order by PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID "

        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Dim req As HL7RequestDBObject
            Dim res As HL7ResultDBObject
            Dim reqID As Integer


            While reader.Read
                ' Rows arrive ordered by request id. A row with the same id as the current request
                ' only adds a result; a new id starts a new request. Continuation rows pass
                ' hastask True, so the task is re-read from each row.
                If Not req Is Nothing AndAlso CInt(reader("PD_PORQ_ID")) = req.ID Then
                    If IsDBNull(reader("PATIENT_OR_ID")) Then
                        res = New HL7ResultDBObject
                    Else
                        res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                    End If
                    setResultObject(reader, res, req, True)
                    ' Only results with an ID above zero are attached. A request with no result
                    ' row still appears in the collection, but without that placeholder result.
                    If res.ID > 0 Then
                        req.addResult(res)
                    End If
                Else
                    req = New HL7RequestDBObject(reader("PD_PORQ_ID"))
                    If IsDBNull(reader("PATIENT_OR_ID")) Then
                        res = New HL7ResultDBObject
                    Else
                        res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                    End If
                    req.BeginEdit()
                    setReqObject(reader, req, False, True)
                    setResultObject(reader, res, req)
                    If res.ID > 0 Then
                        req.addResult(res)
                    End If
                    req.clearDirty()
                    req.EndEdit()
                End If
                reqID = 0
                ' containsID returns the position of an entry with the same id, or -1. Removing
                ' and re-adding keeps one entry per request, with the latest object moved to the
                ' end. Example: rows for ids 5, 5, 7 give a collection of [5, 7], where 5 holds
                ' two results.
                reqID = coll.containsID(req)

                req.setResultsLoaded()
                If reqID = -1 Then
                    coll.Add(req)
                Else
                    coll.RemoveAt(reqID)
                    coll.Add(req)
                End If
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: getSavedRequestsbyPatID " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests! (HL7MessageProcessDBLayer)")

        End Try

        Return coll

    End Function

    ''' <summary>
    ''' True when the patient has at least one request whose seen flag is '0' or null. Unlike
    ''' GetPendingRequestsbyPatID, other flag values are not counted here. Any error is silently
    ''' swallowed and the result is False.
    ''' </summary>
    Public Shared Function hasPendingResults(ByVal patientID As Integer) As Boolean
        Dim hdlr As IDBHandler
        Dim count As Integer = 0
        Dim sql As String = "select count(*) from PD_PATIENT_OBSERVATION_REQUEST where PATIENT_ID = " & IntToDB(patientID) & " and (PATIENT_OBS_MARKED_SEEN = '0' or PATIENT_OBS_MARKED_SEEN is null)"
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            If reader.Read Then
                count = reader(0)
            End If
        Catch ex As Exception
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        End Try
        Return count > 0
    End Function

    ''' <summary>
    ''' Reads only request rows, without results or tasks, for a patient. Ordinary letter types are
    ''' kept: null, '0' or '1'. Because hasPatientDetails is False, setReqObject runs a separate
    ''' patient lookup for every request that has a PatID other than -1.
    ''' </summary>
    Public Shared Function getRequestListByPatID(ByVal id As Integer, ByVal all As Boolean) As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String

        sql = " select * from PD_PATIENT_OBSERVATION_REQUEST "
        sql += " where "
        sql += " PATIENT_ID = " + DBFunction.IntToDB(id)
        sql += " and (PORQ_LETTER_TYPE is null or PORQ_LETTER_TYPE = '0' or PORQ_LETTER_TYPE = '1')"
        If Not all Then
            sql += " and PD_PATIENT_OBSERVATION_REQUEST.PATIENT_OBS_DATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "'"
        End If
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Dim req As HL7RequestDBObject


            While reader.Read

                req = New HL7RequestDBObject(reader("PD_PORQ_ID"))
                req.BeginEdit()
                setReqObject(reader, req, False)
                req.clearDirty()
                req.EndEdit()
                coll.Add(req)
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: getSavedRequestsbyPatID " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests! (HL7MessageProcessDBLayer)")

        End Try

        Return coll

    End Function

    ''' <summary>
    ''' Same fold as getSavedLettersbyPatID, but it is not limited to seen rows. incCorr True drops
    ''' the letter-type filter, so letter rows are returned as well. all False keeps only the last
    ''' year.
    ''' </summary>
    Public Shared Function getSavedRequestsbyPatID(ByVal id As Integer, ByVal all As Boolean, ByVal incCorr As Boolean) As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String

        sql = " select * from PD_PATIENT_OBSERVATION_REQUEST left outer join PD_PATIENT_OBSERVATION_REsult "
        sql += " on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = PD_PATIENT_OBSERVATION_REsult.PD_PORQ_ID "
        sql += " left join task on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = task.TASK_FKID "
        sql += " and task.TASKCATEGORY = " + DBFunction.IntToDB(2)
        sql += " where "
        sql += " PATIENT_ID = " + DBFunction.IntToDB(id)
        If Not incCorr Then
            sql += " and (PORQ_LETTER_TYPE is null or PORQ_LETTER_TYPE = '0' or PORQ_LETTER_TYPE = '1')"
        End If
        If Not all Then
            sql += " and PD_PATIENT_OBSERVATION_REQUEST.PATIENT_OBS_DATE > '" & Today.AddYears(-1).ToString("yyyy\/MM\/dd") & "'"
        End If
        sql += " order by PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID "

        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Dim req As HL7RequestDBObject
            Dim res As HL7ResultDBObject
            Dim reqID As Integer


            While reader.Read
                If Not req Is Nothing AndAlso CInt(reader("PD_PORQ_ID")) = req.ID Then
                    If IsDBNull(reader("PATIENT_OR_ID")) Then
                        res = New HL7ResultDBObject
                    Else
                        res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                    End If
                    setResultObject(reader, res, req, True)
                    If res.ID > 0 Then
                        req.addResult(res)
                    End If
                Else
                    req = New HL7RequestDBObject(reader("PD_PORQ_ID"))
                    If IsDBNull(reader("PATIENT_OR_ID")) Then
                        res = New HL7ResultDBObject
                    Else
                        res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                    End If
                    req.BeginEdit()
                    setReqObject(reader, req, False, True)
                    setResultObject(reader, res, req)
                    If res.ID > 0 Then
                        req.addResult(res)
                    End If
                    req.clearDirty()
                    req.EndEdit()
                End If
                reqID = 0
                reqID = coll.containsID(req)

                req.setResultsLoaded()
                If reqID = -1 Then
                    coll.Add(req)
                Else
                    coll.RemoveAt(reqID)
                    coll.Add(req)
                End If
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: getSavedRequestsbyPatID " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests! (HL7MessageProcessDBLayer)")

        End Try

        Return coll

    End Function

    ''' <summary>
    ''' Fetches one request with its results and no task data. The id condition appears twice with
    ''' the same value. If no row matches, or the letter type is not null, '0' or '1', the method
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function getRequestByID(ByVal id As Integer) As HL7RequestDBObject


        Dim sql As String

        sql = " select * from PD_PATIENT_OBSERVATION_REQUEST left outer join PD_PATIENT_OBSERVATION_REsult "
        sql += " on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = PD_PATIENT_OBSERVATION_REsult.PD_PORQ_ID "
        sql += " where "
        sql += " PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = " + DBFunction.IntToDB(id)
        sql += " and (PORQ_LETTER_TYPE is null or PORQ_LETTER_TYPE = '0' or PORQ_LETTER_TYPE = '1')"
        sql += " and PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = " & id

        Dim hdlr As IDBHandler
        Dim req As HL7RequestDBObject
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Dim res As HL7ResultDBObject


            While reader.Read
                If Not req Is Nothing AndAlso CInt(reader("PD_PORQ_ID")) = req.ID Then
                    If IsDBNull(reader("PATIENT_OR_ID")) Then
                        res = New HL7ResultDBObject
                    Else
                        res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                    End If
                    ' Because the query is limited to one id, every row after the first takes this
                    ' branch, so no collection de-duplication is needed here.
                    setResultObject(reader, res, req)
                    If res.ID > 0 Then
                        req.addResult(res)
                    End If
                Else
                    req = New HL7RequestDBObject(reader("PD_PORQ_ID"))
                    If IsDBNull(reader("PATIENT_OR_ID")) Then
                        res = New HL7ResultDBObject
                    Else
                        res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                    End If
                    req.BeginEdit()
                    setReqObject(reader, req, False)
                    setResultObject(reader, res, req)
                    If res.ID > 0 Then
                        req.addResult(res)
                    End If
                    req.clearDirty()
                    req.EndEdit()
                End If
                req.setResultsLoaded()

            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: getSavedRequestsbyPatID " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests! (HL7MessageProcessDBLayer)")

        End Try

        Return req

    End Function

    ''' <summary>
    ''' Builds the "requests for me" template through the function's implicit return variable. It
    ''' starts as Nothing, and VB string concatenation treats that as empty. Callers pass three
    ''' String.Format arguments: {0} is the select list, {1} extra conditions, {2} a trailing
    ''' clause.
    ''' </summary>
    Private Shared Function getRequestsForMeQuery() As String

        getRequestsForMeQuery += " select {0} "
        getRequestsForMeQuery += " from PD_PATIENT_OBSERVATION_REQUEST "

        getRequestsForMeQuery += " join task on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = task.TASK_FKID "
        getRequestsForMeQuery += " and task.TASKCATEGORY = " + DBFunction.IntToDB(2)

        getRequestsForMeQuery += " left join PD_PATIENT_OBSERVATION_REsult "
        getRequestsForMeQuery += " on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = PD_PATIENT_OBSERVATION_REsult.PD_PORQ_ID "

        ' {1} sits right after the archive test, so a filter passed in must begin with AND.
        getRequestsForMeQuery += " where task.IS_ARCHIVED = '0' {1}"

        getRequestsForMeQuery += " and PD_PATIENT_OBSERVATION_REQUEST.PATIENT_OBS_MARKED_SEEN = '1' "

        getRequestsForMeQuery += " and "
        getRequestsForMeQuery += " (task.ISCOMPLETE is null or task.ISCOMPLETE = '0') "
        getRequestsForMeQuery += " and "
        getRequestsForMeQuery += " ("
        ' A task qualifies if the current staff member has accepted it. An unaccepted task (null
        ' or 0 accepted staff) qualifies when it is assigned to that staff member directly or to a
        ' group they belong to. mv_staff.ID is baked in when the text is built, so the template
        ' must be rebuilt whenever the current staff changes.
        getRequestsForMeQuery += "    (Task.ACCEPTEDSTAFFID = " + DBFunction.IntToDB(mv_staff.ID) + ") or "
        getRequestsForMeQuery += "    ("
        getRequestsForMeQuery += "        (Task.ACCEPTEDSTAFFID is NULL or Task.ACCEPTEDSTAFFID = 0) "
        getRequestsForMeQuery += "        and "
        getRequestsForMeQuery += "        task.ID in "
        getRequestsForMeQuery += "        ( "
        getRequestsForMeQuery += "            select task_assignment.TASKID from task_assignment where"
        getRequestsForMeQuery += "            (task_assignment.USER_ISGROUP = '0' and task_assignment.USERID = " + DBFunction.IntToDB(mv_staff.ID) + " )"
        getRequestsForMeQuery += "            or "
        getRequestsForMeQuery += "            (task_assignment.USER_ISGROUP = '1' and task_assignment.USERID in "
        getRequestsForMeQuery += "                (select user_group.GROUPID from user_group where user_group.STAFFID = " + DBFunction.IntToDB(mv_staff.ID) + " )"
        getRequestsForMeQuery += "            )"
        getRequestsForMeQuery += "        )"
        getRequestsForMeQuery += "    )"
        getRequestsForMeQuery += " )"
        getRequestsForMeQuery += " {2} "

    End Function

    ''' <summary>
    ''' Appends to ilist the number of distinct qualifying tasks whose last change has not been seen
    ''' and was made by someone else, then returns the same list. The caller owns newHdlr: it is not
    ''' freed on success, but it is freed here when an error occurs.
    ''' </summary>
    Public Shared Function getTaskCount(ByVal newHdlr As IDBHandler, ByVal ilist As List(Of Integer)) As List(Of Integer)

        Dim sql As String
        Dim selectFilter As String = " AND (LASTMODIFY_ISSEEN IS NULL OR LASTMODIFY_ISSEEN = '0')"
        selectFilter += " AND (LASTMODIFY_STAFFID <> " & DBFunction.IntToDB(mv_staff.ID) & ")"

        Try
            sql = getRequestsForMeQuery()
            sql = String.Format(sql, "COUNT(DISTINCT(TASK.ID))", selectFilter, "")

            Dim reader As IDataReader = newHdlr.executeQry(sql)
            Dim incount As Integer = 0
            If reader.Read Then
                ' With no row the count stays 0. The reader is closed so the caller's handler can
                ' run its next query.
                incount = IntToDB(reader(0))
            End If
            ilist.Add(incount)
            reader.Close()
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: GetTaskCount " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests count! (HL7MessageProcessDBLayer)")
        End Try

        Return ilist
    End Function

    ''' <summary>
    ''' Runs the "requests for me" template with every column, no extra filter and ordering by
    ''' request id, then folds result rows into requests. The task is read from the first row of
    ''' each request only, because continuation rows call setResultObject without hastask.
    ''' </summary>
    Public Shared Function getRequestsForMe() As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String

        sql = getRequestsForMeQuery()
        sql = String.Format(sql, "*", "", "order by PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID")

        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Dim req As HL7RequestDBObject
            Dim res As HL7ResultDBObject
            Dim reqID As Integer


            While reader.Read
                If Not req Is Nothing AndAlso CInt(reader("PD_PORQ_ID")) = req.ID Then
                    If IsDBNull(reader("PATIENT_OR_ID")) Then
                        res = New HL7ResultDBObject
                    Else
                        res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                    End If
                    setResultObject(reader, res, req)
                    If res.ID > 0 Then
                        req.addResult(res)
                    End If
                Else
                    req = New HL7RequestDBObject(reader("PD_PORQ_ID"))

                    req.BeginEdit()
                    If IsDBNull(reader("PATIENT_OR_ID")) Then
                        res = New HL7ResultDBObject
                    Else
                        res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                    End If
                    setReqObject(reader, req, False, True)
                    setResultObject(reader, res, req)
                    If res.ID > 0 Then
                        req.addResult(res)
                    End If
                    req.clearDirty()
                    req.EndEdit()
                End If
                reqID = 0
                reqID = coll.containsID(req)

                req.setResultsLoaded()
                If reqID = -1 Then
                    coll.Add(req)
                Else
                    coll.RemoveAt(reqID)
                    coll.Add(req)
                End If
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: getSavedRequestsbyPatID " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests! (HL7MessageProcessDBLayer)")

        End Try

        Return coll

    End Function
    ''' <summary>
    ''' True only when exactly one PD_REQUEST row has this id. Zero, or more than one, gives False.
    ''' The count is read through DBToSng and then converted to an integer.
    ''' </summary>
    Public Shared Function checkRequestPresentID(ByVal id As Integer) As Boolean


        Dim sql As String
        Dim ik As Boolean = False

        sql = "select count(PATIENT_ID) from PD_REQUEST where PD_REQUEST_ID = " & id
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)

            While reader.Read
                Dim count As Integer = Convert.ToInt32(DBToSng(reader(0), True))
                ik = (count = 1)
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: checkRequestPresentID " & ex.Message)
            Throw New Exception("Could not check request present! (HL7MessageProcessDBLayer)")

        End Try
        Return ik

    End Function

    ''' <summary>
    ''' Runs a template built with the {0}/{1}/{2} slots as select *, no extra filter, ordered by
    ''' request id, and maps each row to one request with no results. The template must contain no
    ''' other braces, or String.Format will reject it. hasPatDetails True expects the patient
    ''' columns in the same row; hasTaskDet True expects the task columns.
    ''' </summary>
    Public Shared Function getQuickGet(ByVal qry As String, ByVal hasPatDetails As Boolean, Optional ByVal hasTaskDet As Boolean = False) As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String
        sql = String.Format(qry, "*", "", "order by PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID")

        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Dim req As HL7RequestDBObject
            While reader.Read

                req = New HL7RequestDBObject(reader("PD_PORQ_ID"))

                req.BeginEdit()
                setReqObject(reader, req, hasPatDetails, hasTaskDet)
                req.clearDirty()
                req.EndEdit()
                coll.Add(req)
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: getQuickGet " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests! (HL7MessageProcessDBLayer)")

        End Try

        Return coll
    End Function
    Public Shared Function getQuickDoctorsUnSeenRequests(ByVal provNo As String) As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String
        sql = "select {0} from PD_PATIENT_OBSERVATION_REQUEST "
        sql += " left outer join patient on patient.patient_id = PD_PATIENT_OBSERVATION_REQUEST.patient_id "
        sql += " where PATIENT_OBS_MARKED_SEEN = '0' {1}"
        ' The provider number is trimmed, upper-cased and has its quotes doubled. A request also
        ' matches when it has no provider, or a provider that belongs to no non-deleted staff
        ' member, so unassigned results appear for every doctor. The subquery excludes null
        ' provider numbers because a NOT IN list containing null would match no row.
        sql += " and (PATIENT_OBS_REF_DOC_PROV = '" & Replace(Trim(UCase(provNo)), "'", "''") & "' or PATIENT_OBS_REF_DOC_PROV is null or PATIENT_OBS_REF_DOC_PROV not in (select STAFF_PROVIDER_NO from staff where (STAFF_DELETED = '0' or STAFF_DELETED is null) and STAFF_PROVIDER_NO is not null ))"
        sql += " {2} "
        Return getQuickGet(sql, True)
    End Function

    ''' <summary>
    ''' Every unseen request in the practice, without the provider filter, with patient columns from
    ''' the outer join.
    ''' </summary>
    Public Shared Function getQuickUnSeenRequests() As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String
        sql = "select {0} from PD_PATIENT_OBSERVATION_REQUEST "
        sql += " left outer join patient on patient.patient_id = PD_PATIENT_OBSERVATION_REQUEST.patient_id "
        sql += " where PATIENT_OBS_MARKED_SEEN = '0' {1}  {2} "

        Return getQuickGet(sql, True)

    End Function
    ''' <summary>
    ''' Follow-up requests (PORQ_OBS_IS_FOLLOW_UP '1') for this provider, using the same rule as the
    ''' unseen query for requests with no provider or an unknown provider.
    ''' </summary>
    Public Shared Function getQuickDoctorsFollowupRequests(ByVal provNo As String) As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String
        sql = "select {0} from PD_PATIENT_OBSERVATION_REQUEST "
        sql += " left outer join patient on patient.patient_id = PD_PATIENT_OBSERVATION_REQUEST.patient_id "
        sql += " where PORQ_OBS_IS_FOLLOW_UP = '1'  {1} "
        sql += " and (PATIENT_OBS_REF_DOC_PROV = '" & Replace(Trim(UCase(provNo)), "'", "''") & "' or PATIENT_OBS_REF_DOC_PROV is null or PATIENT_OBS_REF_DOC_PROV not in (select STAFF_PROVIDER_NO from staff where (STAFF_DELETED = '0' or STAFF_DELETED is null) and STAFF_PROVIDER_NO is not null ))"
        sql += "  {2} "

        Return getQuickGet(sql, True)

    End Function
    ''' <summary>
    ''' Every follow-up request regardless of provider.
    ''' </summary>
    Public Shared Function getQuickFollowupRequests() As HL7RequestDBObjectCollection

        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String
        sql = "select {0} from PD_PATIENT_OBSERVATION_REQUEST "
        sql += " left outer join patient on patient.patient_id = PD_PATIENT_OBSERVATION_REQUEST.patient_id "
        sql += " where PORQ_OBS_IS_FOLLOW_UP = '1'  {1}  {2} "

        Return getQuickGet(sql, True)

    End Function

    ''' <summary>
    ''' The inner joins to task and patient drop any request without a live category 2 task or
    ''' without a matched patient. {1} extends the task join condition rather than a WHERE clause.
    ''' Rows are limited to tasks owned by the current staff member that are not deleted.
    ''' </summary>
    Private Shared Function getQuickOwnerRequestsQuery() As String
        Dim sql As String = "select {0} from PD_PATIENT_OBSERVATION_REQUEST "
        sql += " join task on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = task.TASK_FKID "
        sql += " and TASKCATEGORY =  " & DBFunction.IntToDB(2)
        sql += " and IS_ARCHIVED = '0' {1}"

        sql += " join patient on patient.patient_id = PD_PATIENT_OBSERVATION_REQUEST.patient_id "
        sql += " where "
        sql += " OWNER_STAFFID = " & mv_staff.ID & " and ISDELETED = '0' "
        sql += "  {2} "
        Return sql
    End Function

    ''' <summary>
    ''' Owner list with patient and task columns both read from the joined row.
    ''' </summary>
    Public Shared Function getQuickOwnerRequests() As HL7RequestDBObjectCollection
        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String
        sql = getQuickOwnerRequestsQuery()

        Return getQuickGet(sql, True, True)

    End Function
    ''' <summary>
    ''' Same joins as the owner query, but with no owner or deletion filter, so it returns every
    ''' non-archived category 2 task with a request and a patient. {2} directly follows the join and
    ''' receives the ordering clause.
    ''' </summary>
    Private Shared Function getQuickAdminOwnerRequestsQuery() As String

        Dim sql As String = " select {0} from PD_PATIENT_OBSERVATION_REQUEST "
        sql += "  join task on PD_PATIENT_OBSERVATION_REQUEST.PD_PORQ_ID = task.TASK_FKID "
        sql += " and TASKCATEGORY =  " & DBFunction.IntToDB(2)
        sql += " and IS_ARCHIVED = '0' {1}"
        sql += " join patient on patient.patient_id = PD_PATIENT_OBSERVATION_REQUEST.patient_id "
        sql += " {2} "
        Return sql
    End Function
    Public Shared Function getQuickAdminOwnerRequests() As HL7RequestDBObjectCollection
        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String
        sql = getQuickAdminOwnerRequestsQuery()

        Return getQuickGet(sql, True, True)

    End Function
    ''' <summary>
    ''' Reloads every result row of a saved request. An ID of zero or less returns at once without
    ''' touching the current results. Existing results are cleared before reading, and here each row
    ''' is added with no ID check.
    ''' </summary>
    Public Shared Sub loadResults(ByVal r As HL7RequestDBObject)


        Dim coll As New HL7RequestDBObjectCollection
        Dim sql As String
        If r.ID <= 0 Then
            Exit Sub
        End If
        sql = "select * from PD_PATIENT_OBSERVATION_REsult "
        sql += " where PD_PATIENT_OBSERVATION_REsult.PD_PORQ_ID = " + CStr(r.ID)

        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            Dim res As HL7ResultDBObject

            r.clearResults()
            While reader.Read
                If IsDBNull(reader("PATIENT_OR_ID")) Then
                    res = New HL7ResultDBObject
                Else
                    res = New HL7ResultDBObject(reader("PATIENT_OR_ID"))
                End If
                setResultObject(reader, res, r)
                r.addResult(res)
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception

            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: loadResults " & ex.Message)
            Throw New Exception("Could not retrieve saved Requests! (HL7MessageProcessDBLayer)")

        End Try
    End Sub
    ''' <summary>
    ''' Copies one request row into r. The reader must hold the request columns, plus the patient
    ''' columns when hasPatientDetails is True and the task columns when hastask is True.
    ''' </summary>
    Private Shared Sub setReqObject(ByVal reader As IDataReader, ByVal r As HL7RequestDBObject, ByVal hasPatientDetails As Boolean, Optional ByVal hastask As Boolean = False)

        r.FileNameID = DBtoString(reader("PATIENT_OBS_FILE_NAME_ID").ToString)
        r.FileControlID = DBtoString(reader("PATIENT_OBS_FILE_CONTROL_ID").ToString)

        r.ObsDate = DBToDate(reader("PATIENT_OBS_DATE").ToString)
        r.ObsTime = DBToTime(reader("PATIENT_OBS_TIME").ToString)
        r.PatID = DBToInt(reader, "PATIENT_ID")
        r.RequestID = DBToInt(reader, "PD_REQUEST_ID")
        ' A PatID of -1 skips the system patient. Otherwise the patient is taken from the same row
        ' when its columns are present, or fetched with a separate query per request.
        If Not hasPatientDetails Then
            If r.PatID <> -1 Then
                r.SetSystemPatient(PatientDBLayer.getPatientDetailsByID(r.PatID))
            End If
        Else
            If r.PatID <> -1 Then
                r.SetSystemPatient(PatientDBLayer.getPatientDetailsByReader(reader))
            End If
        End If

        r.MessageControlID = DBtoString(reader("PATIENT_OBS_MESSAGE_CONTROL_ID").ToString)
        r.RefDoctorProviderNo = DBtoString(reader("PATIENT_OBS_REF_DOC_PROV").ToString)
        r.RefDoctorLName = DBtoString(reader("PATIENT_OBS_REF_DOC_FAMILY_NAME").ToString)
        r.RefDoctorFName = DBtoString(reader("PATIENT_OBS_REF_DOC_GIVEN_NAME").ToString)
        r.RefDoctorMName = DBtoString(reader("PATIENT_OBS_REF_DOC_MIDDLE_NAME").ToString)
        r.RefDoctorTitle = DBtoString(reader("PATIENT_OBS_REF_DOC_TITLE").ToString)
        r.ResultInterpreter = DBtoString(reader("PATIENT_OBS_RES_INTRPRTR_NAME").ToString)
        r.UniversalSrvIDText = DBtoString(reader("PATIENT_OBS_UNIV_SRV_ID_TEXT").ToString)
        r.RequestPittData = DBtoString(reader("PATIENT_OBS_PITT_DATA").ToString)

        ' CheckedBy and AuthorisedBy (set further down) both come from PORQ_AUTHORISED_BY_CODE, so
        ' they start out equal after every load.
        r.CheckedBy = DBtoString(reader("PORQ_AUTHORISED_BY_CODE").ToString)

        r.isSeen = DBtoString(reader("PATIENT_OBS_MARKED_SEEN").ToString)
        r.FillerOrderNo = DBtoString(reader("PATIENT_OBS_FILLER_ORDER_NO").ToString)
        r.MessageDate = DBToDate(reader("PATIENT_OBS_DATE_OF_MESSAGE").ToString)
        r.MessageTime = DBToTime(reader("PATIENT_OBS_TIME_OF_MESSAGE").ToString)
        r.MessageSequenceNo = DBtoString(reader("PATIENT_OBS_MESSAGE_SEQUENCE_NO").ToString)

        r.RefPatient.name.lastName = DBtoString(reader("PATIENT_OBS_PATIENT_FAMILY_NAME").ToString)
        r.RefPatient.name.firstName = DBtoString(reader("PATIENT_OBS_PATIENT_GIVEN_NAME").ToString)
        r.RefPatient.name.middleInitial = DBtoString(reader("PATIENT_OBS_PATIENT_MIDDLE_NAME").ToString)
        r.RefPatient.name.title = DBtoString(reader("PATIENT_OBS_PATIENT_TITLE").ToString)
        r.RefPatient.DOB = DBToDate(reader("PATIENT_OBS_PATIENT_DOB").ToString)

        r.RefSSNNo = DBtoString(reader("PATIENT_OBS_SSNNUMBER").ToString)
        r.UniversalSrvIDCoding = DBtoString(reader("PATIENT_OBS_UNIV_SRV_ID_CODING").ToString)
        r.UniversalSrvIDIdentifier = DBtoString(reader("PATIENT_OBS_UNIV_SRV_ID_ID").ToString)

        r.AuthorisedBy = DBtoString(reader("PORQ_AUTHORISED_BY_CODE").ToString)

        r.RefPatient.sex = DBtoString(reader("PATIENT_OBS_PATIENT_SEX").ToString)
        r.RefPatient.rAddr.addr1 = DBtoString(reader("PATIENT_OBS_PATIENT_ADDRESS1").ToString)
        r.RefPatient.rAddr.addr2 = DBtoString(reader("PATIENT_OBS_PATIENT_ADDRESS2").ToString)
        r.RefPatient.rAddr.suburb = DBtoString(reader("PATIENT_OBS_PATIENT_SUBURB").ToString)
        r.RefPatient.rAddr.state = DBtoString(reader("PATIENT_OBS_PATIENT_STATE").ToString)
        r.RefPatient.rAddr.pCode = DBtoString(reader("PATIENT_OBS_PATIENT_PCODE").ToString)

        r.Notes = DBtoString(reader("PORQ_DOWNLOAD_NOTES").ToString)
        r.showAll = DBToBool(reader("PORQ_SHOW_ALL"))
        r.Status = DBtoString(reader("PORQ_STATUS").ToString)
        r.Priority = DBtoString(reader("PORQ_PRIORITY").ToString)
        r.PatientFound = DBToInt(reader, "PORQ_PATIENT_FOUND")
        r.Read = DBToBool(reader("PORQ_READ"))
        r.Active = DBToBool(reader("PATIENT_OBS_IS_ACTIVE"))
        r.InTask = DBToBool(reader("PORQ_OBS_IS_FOLLOW_UP").ToString)
        r.TaskAuthBy = DBtoString(reader("PORQ_OBS_FOLLOWUP_AUTH").ToString)
        r.LabIdentifier = DBtoString(reader("PORQ_SENDING_FACILITY").ToString)
        r.BeforeVer60 = DBToBool(reader("PORQ_BEFORE_VER_60").ToString)
        ' The abnormal mark is only ever set here, never cleared, so a reused object keeps an
        ' earlier abnormal state.
        If DBToBool(reader("PORQ_IS_ABNORMAL")) Then
            r.setAbnormal()
        End If
        ' Val gives 0 for an empty or non-numeric letter type, so a null column reads as type 0.
        r.HL7LetterType = Val(reader("PORQ_LETTER_TYPE").ToString)
        r.HL7ReqType = DBtoString(reader("PORQ_REQ_TYPE").ToString)
        r.HasLoaded = hastask
        If hastask Then
            r.Tsk = TaskDBlayer.SetTaskData(reader, Nothing)
        End If
        ' Dirty tracking is reset last, so values loaded from the database do not count as edits
        ' for the isDirty checks in the update methods.
        r.clearDirty()
    End Sub

    ''' <summary>
    ''' Copies one result row into rs and derives flags on the owning request: blood group, whether
    ''' it holds text results, and optionally its task. Flags already set by earlier rows of the
    ''' same request are never cleared here.
    ''' </summary>
    Private Shared Sub setResultObject(ByVal reader As IDataReader, ByVal rs As HL7ResultDBObject, ByVal rq As HL7RequestDBObject, Optional ByVal hastask As Boolean = False)

        rs.PORQ_ID = DBToInt(reader, "PD_PORQ_ID")

        rs.ResOBXID = DBtoString(reader("PATIENT_OR_OBX_ID").ToString)
        rs.ResOBXObsIdentifier = DBtoString(reader("PATIENT_OR_OBX_OBS_IDEN").ToString)
        rs.ResOBXObsIdentifierCoding = DBtoString(reader("PATIENT_OR_OBX_OBS_IDEN_CODING").ToString)
        rs.ResOBXObsIdentifierText = DBtoString(reader("PATIENT_OR_OBX_OBS_IDEN_TEXT").ToString)
        rs.ResOBXValueType = DBtoString(reader("PATIENT_OR_OBX_VALUE_TYPE").ToString)
        rs.ResOBXObsValue = DBtoString(reader("PATIENT_OR_OBX_OBS_VALUE").ToString)
        rs.ResOBXReferencesRange = DBtoString(reader("PATIENT_OR_OBX_REFERENCES_RANGE").ToString)
        rs.ResOBXResultStatus = DBtoString(reader("PATIENT_OR_OBX_RESULT_STATUS").ToString)
        rs.ResOBXUnitsCoding = DBtoString(reader("PATIENT_OR_OBX_UNITS_CODING").ToString)
        rs.ResOBXUnitsIdentifier = DBtoString(reader("PATIENT_OR_OBX_UNITS_IDEN").ToString)
        rs.ResOBXUnitsText = DBtoString(reader("PATIENT_OR_OBX_UNITS_TEXT").ToString)
        rs.ResOBXAbnormalFlag = DBtoString(reader("PATIENT_OR_OBX_ABNORMAL_FLAG").ToString)
        If Not rq Is Nothing Then
            ' Three fixed observation identifiers mark a blood group result. Their value is kept
            ' whole up to 20 characters, so a 25-character value keeps its first 20. For any other
            ' result, nonblank text is searched with bgregex; an exception during that search is
            ' ignored and leaves the flags as they were.
            If rs.ResOBXObsIdentifier = "883-9" OrElse _
            rs.ResOBXObsIdentifier = "882-1" OrElse _
            rs.ResOBXObsIdentifier = "J1450" Then
                rq.hasBloodGroup = True
                Dim b As String = rs.ResOBXObsValue
                If rs.ResOBXObsValue.Length > 20 Then
                    b = b.Substring(0, 20)
                End If
                rq.BloodGroupValue = b
            Else
                Try
                    If Trim(rs.ResOBXObsValue) <> "" Then


                        Dim bgm As Match = bgregex.Match(rs.ResOBXObsValue)
                        If bgm.Success Then
                            rq.BloodGroupValue = bgm.Groups("BG").Value
                            rq.hasBloodGroup = True
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If


            ' The value type is trimmed for TX and FT, so "TX " still counts. An ST value counts
            ' as text only when its trimmed value is longer than 20 characters; a 35-character
            ' comment does, a "5.2" reading does not.
            If Trim(rs.ResOBXValueType) = "TX" OrElse Trim(rs.ResOBXValueType) = "FT" Then
                rq.HasTx = True
            ElseIf rs.ResOBXValueType = "ST" Then
                If Trim(rs.ResOBXObsValue).Length > 20 Then
                    rq.HasTx = True
                End If
            End If
        End If
        ' When task columns are present, a Pathology task object for the request id is created and
        ' then filled from this same row, and the request is marked as loaded.
        If hastask Then
            Dim tsk As Task = Task.GetTask(Task.Type.Pathology, rq.ID, -1)
            rq.HasLoaded = hastask
            rq.Tsk = TaskDBlayer.SetTaskData(reader, tsk)
        End If
        rq.clearDirty()
    End Sub
    ''' <summary>
    ''' True when MISSING_PATH has at least one row not marked ignored. Errors are traced and give
    ''' False.
    ''' </summary>
    Public Shared Function HasMissingResult() As Boolean
        Dim i As Integer = 0
        Dim hdlr As IDBHandler
        Dim sql As String = "select count(*) from MISSING_PATH "
        sql += " where IGNORE = '0'"

        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            If reader.Read Then
                i = reader(0)
            End If
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: HasMissingResult " & ex.Message)
        End Try
        Return i > 0
    End Function

    ''' <summary>
    ''' Returns the not-ignored MISSING_PATH rows with an extra Boolean "Remove" column that starts
    ''' DBNull on every row. UpdateMissingResult reads that column. If the query fails, Nothing is
    ''' returned after tracing.
    ''' </summary>
    Public Shared Function GetMissingResult() As DataTable
        Dim dt As DataTable = Nothing
        Dim hdlr As IDBHandler
        Dim sql As String = "select * from MISSING_PATH "
        sql += " where IGNORE = '0'"

        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler

            dt = hdlr.getDataTable(sql)
            dt.Columns.Add("Remove", GetType(Boolean))
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: GetMissingResult " & ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Only rows whose Remove cell has been set to True are processed; untouched DBNull cells are
    ''' skipped. Each such row is flagged ignored by its sequence number and sending facility, with
    ''' quotes doubled, so HasMissingResult and GetMissingResult stop returning it.
    ''' </summary>
    Public Shared Sub UpdateMissingResult(ByVal dt As DataTable)
        Dim sql As String
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim dr As DataRow
            For Each dr In dt.Rows
                If Not dr.IsNull("Remove") AndAlso CBool(dr("Remove")) Then
                    sql = "update missing_path set Ignore = '1' where MESSAGE_SEQUENCE_NO = '" & Replace(dr("MESSAGE_SEQUENCE_NO").ToString, "'", "''") & "' and SENDING_FACILITY = '" & Replace(dr("SENDING_FACILITY").ToString, "'", "''") & "'"
                    hdlr.executeCmd(sql)
                End If

            Next
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr)
            Trace.WriteLineIf(TraceBS.Enabled, "Class: HL7MessageProcessDBLayer Method: UpdateMissingResult " & ex.Message)
            Throw
        End Try
    End Sub
End Class
