' Moves prescription records between the MIMS_PRESCRIPTION table and Prescription objects, and
' also runs side queries for script IDs, e-prescription log rows, a stored timestamp preference,
' drug descriptions and supplementary flags. Most methods borrow a handler from
' DBPoolHandlerFactory's shared instance, run one query or command, and return the handler with
' freeDBHandler, whose second argument is named ignoreError. UpdateErxStatus and GetSCID open
' their own FbConnection and transaction instead. Reads go through populatePrescription and, when
' asked, GetItems. Writes go save, then saveItems, then PrescriptionItemDBLayer, and save and
' Delete can reuse a caller's handler. The instance members implement ISearchableObject,
' describing this table's fields and child relations to the search and report framework.
Imports HWSCommon
Imports AllDataObjects.FBDBFunction

Public Class PrescriptionDBLayer
    Implements SearchObject.ISearchableObject
    ''' <summary>
    ''' Table name spliced into the string-built SQL of GetByID, UpdateErxStatus, GetByPatientID and
    ''' Delete. The TableName property further down returns the same literal on its own, so renaming
    ''' the table means changing both.
    ''' </summary>
    Private Shared TABLE_NAME As String = "MIMS_PRESCRIPTION"
    ''' <summary>
    ''' Queried with SELECT in save so that the procedure's first output column supplies the new
    ''' prescription ID.
    ''' </summary>
    Private Shared INSERT_PROC As String = "MIMS_PRESCRIPTION_INSERT"
    ''' <summary>
    ''' Run with EXECUTE PROCEDURE in save; no result is read back.
    ''' </summary>
    Private Shared UPDATE_PROC As String = "MIMS_PRESCRIPTION_UPDATE"

    ''' <summary>
    ''' Loads one prescription by primary key and returns Nothing when no row matches. With
    ''' readItems True, its item rows are loaded as well.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Integer, ByVal readItems As Boolean) As Prescription
        ' Only negative IDs are rejected here; zero is allowed through and simply matches no row.
        If id < 0 Then Throw New ArgumentException("ID cannot be null")
        Dim pr As Prescription
        Dim cmd As String = "select * from " & TABLE_NAME
        cmd &= " where "
        cmd &= " MIMS_PRESCRIPTION_ID = " & id
        Dim hdlr As IDBHandler
        Try
            ' The handler must go back to the pool on both paths: with False after success and
            ' with True in the Catch.
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            If reader.Read Then
                pr = New Prescription
                populatePrescription(pr, reader)
                ' GetItems borrows a second handler from the pool while this one is still held, so
                ' loading a prescription with its items uses two handlers at once.
                If readItems Then GetItems(pr)
            End If
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PrescriptionDBLayer; Method: GetByID; Message: " & ex.Message & vbCrLf & Environment.StackTrace)
            ' The error is logged with the current stack, and then the same exception object is
            ' raised again.
            Throw ex
        End Try
        Return pr
    End Function

    ''' <summary>
    ''' Counts rows whose MIMS_PRESCRIPTION_DATE equals today's date. Any failure returns 0.
    ''' </summary>
    Public Shared Function GetNoOfPrescriptionForToday() As Integer

        ' The escaped slashes in the format string force a literal slash whatever the current
        ' culture, so the text is a four-digit year, a two-digit month and a two-digit day
        ' separated by slashes.
        Dim sql As String = "select count(*) from mims_prescription where MIMS_PRESCRIPTION_DATE = '" + Today.ToString("yyyy\/MM\/dd") & "'"
        Dim hdlr As IDBHandler
        Dim res As Integer = 0
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(sql)
            ' A row holding NULL leaves the result at its starting value of 0.
            If reader.Read AndAlso Not reader.IsDBNull(0) Then
                res = reader(0)
            End If
        Catch ex As Exception


        Finally
            ' Finally hands the handler back with False whether or not the query failed.
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        End Try

        Return res

    End Function

    ''' <summary>
    ''' Inserts one SCRIPT_ID row for each string in list, all with the same STAFF_ID. A failure,
    ''' including an element that is not a String, ends the loop, and the exception is not passed to
    ''' the caller.
    ''' </summary>
    Public Shared Sub InsertSCID(ByVal staffid As Integer, ByVal list As IList)
        Dim hdlr As IDBHandler

        Try

            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = "insert into SCRIPT_ID (SCID,STAFF_ID) values(@SCID,@STAFF_ID)"
            For Each record As String In list
                ' One command object is reused for every row. Clearing the parameters first stops
                ' a second @SCID and @STAFF_ID from being appended on each pass.
                cmd.Parameters.Clear()
                cmd.Parameters.Add("@SCID", record)
                cmd.Parameters.Add("@STAFF_ID", staffid)
                hdlr.executeCmd(cmd)
            Next


        Catch ex As Exception


        Finally
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the number of SCRIPT_ID rows for the staff member. No return type is declared, so
    ''' the Integer comes back as Object. The result is 0 when no row is read or the query fails.
    ''' </summary>
    Public Shared Function GetSCIDCount(ByVal staffid As Integer)
        Dim hdlr As IDBHandler
        Dim res As Integer = 0

        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = "select count(*) from SCRIPT_ID where STAFF_ID=@STAFF_ID"
            cmd.Parameters.Add("@STAFF_ID", staffid)
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            If reader.Read Then
                res = reader(0)
            End If
        Catch ex As Exception

        Finally
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        End Try

        Return res

    End Function
    ''' <summary>
    ''' Writes only presc.ERXStatus to the row with presc.PrescriptionID. It uses a fresh connection
    ''' and its own transaction, outside the pool, so it commits regardless of any handler the
    ''' caller holds. On failure the transaction is rolled back, the connection is closed, and the
    ''' error is not raised.
    ''' </summary>
    Public Shared Sub UpdateErxStatus(ByVal presc As Prescription)
        Dim dbConn As New FirebirdSql.Data.FirebirdClient.FbConnection(FBDBHandler.connStr) ' create new connection
        Dim sql As String = presc.SCID
        Dim dbTran As FirebirdSql.Data.FirebirdClient.FbTransaction = Nothing
        Try

            dbConn.Open()
            dbTran = dbConn.BeginTransaction
            Dim cmd As New FirebirdSql.Data.FirebirdClient.FbCommand("", dbConn, dbTran)
            ' The ID is concatenated into the text, while the status value is bound as the @STATUS
            ' parameter.
            cmd.CommandText = "update " & TABLE_NAME & " set MIMS_PRESCRIPTION_ERX_STATUS = @STATUS where MIMS_PRESCRIPTION_ID = " & presc.PrescriptionID

            cmd.Parameters.Add("@STATUS", presc.ERXStatus)

            cmd.ExecuteNonQuery()
            ' The commit must come before Close for the update to be kept.
            dbTran.Commit()
            dbConn.Close()


        Catch ex As Exception
            ' dbTran is still Nothing if Open or BeginTransaction failed, so a rollback is
            ' attempted only once a transaction exists.
            If (Not (dbTran Is Nothing)) Then

                dbTran.Rollback()
            End If
            If (Not (dbConn Is Nothing)) Then
                dbConn.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Reads the first column of the first row returned by the selectable procedure GET_SCID for
    ''' the staff member. The read runs inside a Serializable transaction on a dedicated connection.
    ''' Returns Nothing when no row comes back or anything fails.
    ''' </summary>
    Public Shared Function GetSCID(ByVal staffID As Integer) As String
        Dim dbConn As New FirebirdSql.Data.FirebirdClient.FbConnection(FBDBHandler.connStr) ' create new connection
        Dim read As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim res As String = Nothing
        Dim dbTran As FirebirdSql.Data.FirebirdClient.FbTransaction = Nothing
        Try

            dbConn.Open()
            dbTran = dbConn.BeginTransaction(IsolationLevel.Serializable)
            Dim cmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select * from GET_SCID(" & staffID & ")", dbConn, dbTran)
            read = cmd.ExecuteReader()
            If read.Read Then
                res = read(0).ToString
            End If
            read.Close()
            ' The reader is closed before Commit, and the transaction is committed before the
            ' connection closes.
            dbTran.Commit()
            dbConn.Close()


        Catch ex As Exception
            If (Not (dbTran Is Nothing)) Then

                dbTran.Rollback()
            End If
            If (Not (dbConn Is Nothing)) Then
                dbConn.Close()
            End If

        End Try
        Return res

    End Function
    ''' <summary>
    ''' Builds a command with no connection for GetPrescriptions to run on a pooled handler. Rows
    ''' are ordered by date; rows on the same date are ordered by ID.
    ''' </summary>
    Public Shared Function GetByPatientID(ByVal id As Integer, ByVal readitems As Boolean) As Prescriptions
        Dim cmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select * from " & TABLE_NAME & " where PATIENT_ID = @PATIENT_ID order by MIMS_PRESCRIPTION_DATE, MIMS_PRESCRIPTION_ID")
        cmd.Parameters.Add("@PATIENT_ID", id)
        Return GetPrescriptions(cmd, readitems)
    End Function
    ''' <summary>
    ''' Appends the item rows of pr, ordered by MPI_SEQUENCE_NO, to pr.PrescriptionItems. The
    ''' collection is not cleared first, so existing entries remain. Each row gets a new entry from
    ''' AddNew, and PrescriptionItemDBLayer.populateItem fills it.
    ''' </summary>
    Private Shared Sub GetItems(ByVal pr As Prescription)
        Dim cmdTxt As String = "select * from "
        cmdTxt &= PrescriptionItemDBLayer.TABLE_NAME
        cmdTxt &= " where "
        ' The prescription ID must already be set, because items are matched on
        ' MIMS_PRESCRIPTION_ID.
        cmdTxt &= " MIMS_PRESCRIPTION_ID  = " & pr.PrescriptionID & " order by MPI_SEQUENCE_NO"
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(cmdTxt)
            Do While reader.Read
                PrescriptionItemDBLayer.populateItem(pr.PrescriptionItems.AddNew, reader)
            Loop
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            ' The handler is returned with False here too before the error is logged with the
            ' command text and raised again.
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class PrescriptionDBLayer; Method GetItems; Command: " + cmdTxt + vbCrLf + ex.Message & vbCrLf & Environment.StackTrace)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only the header row of a stored prescription. An ID of 0 or less is a no-op. When
    ''' the caller passes a handler, this method neither takes nor frees one, so the caller owns it
    ''' and can group this delete with other writes.
    ''' </summary>
    Public Shared Sub Delete(ByVal ps As Prescription, Optional ByVal newHdlr As IDBHandler = Nothing)
        Dim useExisting As Boolean = (Not newHdlr Is Nothing)
        If ps.PrescriptionID > 0 Then
            Try
                Dim cmd As String = "delete from " & TABLE_NAME & " where MIMS_PRESCRIPTION_ID = " & ps.PrescriptionID
                If Not useExisting Then newHdlr = DBPoolHandlerFactory.getInstance.getNewHandler
                newHdlr.executeCmd(cmd)
                If Not useExisting Then DBPoolHandlerFactory.getInstance.freeDBHandler(newHdlr, False)
            Catch ex As Exception
                If Not useExisting Then DBPoolHandlerFactory.getInstance.freeDBHandler(newHdlr, True)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PrescriptionDBLayer; Method: Delete; " & vbCrLf & Environment.StackTrace)
                ' A bare Throw raises the caught exception again after any handler this method
                ' owns has been returned.
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Advances the generator SEQ_SCRIPT_NO by one and returns the new value, converted implicitly
    ''' to String. For example, a generator at 41 yields "42". Every call uses up a number. If no
    ''' row is read, "0" is returned.
    ''' </summary>
    Public Shared Function GetScriptNO() As String
        Dim scriptNo As Integer
        Dim pHdl As IDBHandler
        Dim sql As String = "select GEN_ID(SEQ_SCRIPT_NO,1) from RDB$DATABASE"
        Try
            pHdl = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader = pHdl.executeQry(sql)
            If dr.Read Then
                scriptNo = dr.GetInt32(0)
            End If
            DBPoolHandlerFactory.getInstance.freeDBHandler(pHdl, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(pHdl, True)
            Throw
        End Try
        Return scriptNo
    End Function

    ''' <summary>
    ''' Validates the prescription and then either inserts it or updates it, saving its items on the
    ''' same handler. Arguments are formatted into the SQL text by DBFunction helpers, in positional
    ''' order. That order must match the parameter list of the stored procedure. A caller-supplied
    ''' handler is neither taken nor freed here.
    ''' </summary>
    Public Shared Sub save(ByVal ps As Prescription, Optional ByVal newHdlr As IDBHandler = Nothing)
        Dim cmdTxt As String
        Dim useExisting As Boolean = (Not newHdlr Is Nothing)
        ' IsValid returns error text. A blank or whitespace-only value means the prescription is
        ' valid; any other value is raised as the exception message.
        If Trim(ps.IsValid) <> "" Then
            Throw New Exception(ps.IsValid)
        End If
        If ps.IsNew Then
            ' don't save new empty prescription
            If ps.PrescriptionItems.Count = 0 Then Exit Sub

            ' The insert procedure's arguments run PatientID through CTGCode, ending with ScriptNo
            ' and CTGCode.
            cmdTxt = "SELECT * FROM "
            cmdTxt &= INSERT_PROC
            cmdTxt &= "("
            ' table fields
            cmdTxt &= DBFunction.IntToDB(ps.PatientID) & ","
            cmdTxt &= DBFunction.IntToDB(ps.DoctorID) & ","
            cmdTxt &= DBFunction.IntToDB(ps.AppointmentID) & ","
            cmdTxt &= DBFunction.DateToDB(ps.PrescriptionDate) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PrescriptionType) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PrescriberNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.MedicareNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.MedicareExt) & ","
            cmdTxt &= DBFunction.StringToDB(ps.DVANo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.SafetyNetNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.HospitalURNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.WorkCoverNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.AusCardNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientTitle) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientFirstName) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientLastName) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientMiddleName) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientAddress1) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientAddress2) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientSuburb) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientPostCode) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientState) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientCountry) & ","
            cmdTxt &= DBFunction.BoolToDB(ps.BrandSubsAllowed) & ","
            cmdTxt &= DBFunction.StringToDB(ps.SCID) & ","
            cmdTxt &= DBFunction.StringToDB(ps.OriginalSCID) & ","
            cmdTxt &= DBFunction.StringToDB(ps.ERXStatus) & ","
            cmdTxt &= DBFunction.StringToDB(ps.ERXGuid) & ","
            ' ScriptNo and CTGCode are sent only on insert; the update call below passes neither.
            cmdTxt &= DBFunction.StringToDB(ps.ScriptNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.CTGCode)
            cmdTxt &= ")"


            Try
                If Not useExisting Then newHdlr = DBPoolHandlerFactory.getInstance.getNewHandler
                Dim dr As IDataReader
                dr = newHdlr.executeQry(cmdTxt)
                If dr.Read Then
                    ' The ID is set and the items are saved before clearNew runs. This order keeps
                    ' ps.IsNew True inside saveItems, so its insert-every-item branch is taken.
                    ' Moving clearNew earlier would send the new items down the update branch
                    ' instead.
                    ps.BeginEdit()
                    ps.PrescriptionID = dr(0)
                    saveItems(ps, newHdlr)
                    ps.clearNew()
                    ps.clearDirty()
                    ps.EndEdit()
                Else
                    ' No returned row means no new ID. The Catch below then returns an owned
                    ' handler with True, and the exception is raised again.
                    Throw New Exception("ID Expected")
                End If
                If Not useExisting Then DBPoolHandlerFactory.getInstance.freeDBHandler(newHdlr)
            Catch ex As System.Exception
                If Not useExisting Then DBPoolHandlerFactory.getInstance.freeDBHandler(newHdlr, True)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PrescriptionDBLayer; Method: save; " & vbCrLf & Environment.StackTrace)
                Throw ex
            End Try
        Else
            ' The update procedure takes the existing PrescriptionID as its first argument,
            ' followed by the same fields as the insert, minus the last two.
            cmdTxt = "EXECUTE PROCEDURE "
            cmdTxt &= UPDATE_PROC
            cmdTxt &= "("

            ' table fields 

            cmdTxt &= DBFunction.IntToDB(ps.PrescriptionID) & ","
            cmdTxt &= DBFunction.IntToDB(ps.PatientID) & ","
            cmdTxt &= DBFunction.IntToDB(ps.DoctorID) & ","
            cmdTxt &= DBFunction.IntToDB(ps.AppointmentID) & ","
            cmdTxt &= DBFunction.DateToDB(ps.PrescriptionDate) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PrescriptionType) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PrescriberNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.MedicareNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.MedicareExt) & ","
            cmdTxt &= DBFunction.StringToDB(ps.DVANo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.SafetyNetNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.HospitalURNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.WorkCoverNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.AusCardNo) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientTitle) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientFirstName) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientLastName) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientMiddleName) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientAddress1) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientAddress2) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientSuburb) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientPostCode) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientState) & ","
            cmdTxt &= DBFunction.StringToDB(ps.PatientCountry) & ","
            cmdTxt &= DBFunction.BoolToDB(ps.BrandSubsAllowed) & ","
            cmdTxt &= DBFunction.StringToDB(ps.SCID) & ","
            cmdTxt &= DBFunction.StringToDB(ps.OriginalSCID) & ","
            cmdTxt &= DBFunction.StringToDB(ps.ERXStatus) & ","
            cmdTxt &= DBFunction.StringToDB(ps.ERXGuid)
            cmdTxt &= ")"

            Try
                If Not useExisting Then newHdlr = DBPoolHandlerFactory.getInstance.getNewHandler
                newHdlr.executeCmd(cmdTxt)

                ' ps.IsNew is False on this path, so saveItems applies pending deletes, inserts
                ' and updates item by item.
                ps.BeginEdit()
                saveItems(ps, newHdlr)
                ps.clearNew()
                ps.clearDirty()
                ps.EndEdit()
                If Not useExisting Then DBPoolHandlerFactory.getInstance.freeDBHandler(newHdlr)
            Catch ex As System.Exception
                If Not useExisting Then DBPoolHandlerFactory.getInstance.freeDBHandler(newHdlr, True)
                Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PrescriptionDBLayer; Method: save; " & vbCrLf & Environment.StackTrace)
                Throw ex
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Persists the items of ps on the given handler. Every item saved gets the header's
    ''' PrescriptionID, and inserted items also take its PrescribedByCode. Which items are written,
    ''' and how, depends on whether the header is new.
    ''' </summary>
    Private Shared Sub saveItems(ByVal ps As Prescription, ByVal newHdlr As IDBHandler)
        Dim i As Integer
        Dim pr As PrescriptionItem

        If ps.IsNew Then
            ' For a new header, every item in the collection is inserted, whatever its own flags;
            ' ItemsDeleted is not examined.
            For Each pr In ps.PrescriptionItems
                pr.PrescriptionID = ps.PrescriptionID
                pr.PrescribedByCode = ps.PrescribedByCode
                PrescriptionItemDBLayer.insertItem(pr, newHdlr)
            Next
        Else
            ' Delete items
            For Each pr In ps.PrescriptionItems.ItemsDeleted
                PrescriptionItemDBLayer.DeleteItem(ps.PrescriptionID, pr.PrescriptionItemID, newHdlr)
                pr.makeNew()
            Next
            ps.PrescriptionItems.ItemsDeleted.Clear()
            ' update items
            i = 0
            ' An index loop is used because items are removed during the pass. Decrementing i
            ' before the shared increment keeps the index on the item that moved into the removed
            ' slot. For example, with 3 items, if the item at index 1 is removed, the count drops
            ' to 2 and i goes 1, 0, 1, so the former third item is checked next.
            Do While i < ps.PrescriptionItems.Count
                pr = ps.PrescriptionItems(i)
                pr.PrescriptionID = ps.PrescriptionID
                ' Branch priority: a new item not flagged for deletion is inserted, a dirty one is
                ' updated, and any item flagged ToBeDeleted is deleted and dropped from the
                ' collection. Items that are neither new nor dirty nor flagged are left alone.
                If pr.IsNew AndAlso Not pr.ToBeDeleted Then
                    pr.PrescribedByCode = ps.PrescribedByCode
                    PrescriptionItemDBLayer.insertItem(pr, newHdlr)
                ElseIf pr.IsDirty AndAlso Not pr.ToBeDeleted Then
                    PrescriptionItemDBLayer.UpdateItem(pr, newHdlr)
                ElseIf pr.ToBeDeleted Then
                    PrescriptionItemDBLayer.DeleteItem(ps.PrescriptionID, pr.PrescriptionItemID, newHdlr)
                    pr.makeNew()
                    ps.PrescriptionItems.Remove(pr)
                    i -= 1
                End If
                i += 1
            Loop
        End If


    End Sub

    ''' <summary>
    ''' Public entry point to GetItems for prescriptions loaded without their items. Items are
    ''' appended to whatever the collection already holds.
    ''' </summary>
    Public Shared Sub readItems(ByVal ps As Prescription)
        GetItems(ps)
    End Sub
    ''' <summary>
    ''' Runs cmd on a pooled handler and adds one Prescription per row through list.AddNew. When
    ''' readItems is True, each row triggers a GetItems query on its own handler. No rows gives an
    ''' empty collection. A failure returns the handler with True, logs the command text and raises
    ''' the error again.
    ''' </summary>
    Private Shared Function GetPrescriptions(ByVal cmd As IDbCommand, ByVal readItems As Boolean) As Prescriptions
        Dim list As New Prescriptions
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            Do While reader.Read
                Dim pr As Prescription = list.AddNew()
                populatePrescription(pr, reader)
                If readItems Then GetItems(pr)
            Loop
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: PrescriptionDBLayer; Method: GetPrescriptions; Command: " & cmd.CommandText & vbCrLf & ex.Message)
            Throw
        End Try
        Return list
    End Function

    ''' <summary>
    ''' Copies the columns of the reader's current row onto ps. Every column named here must be in
    ''' the result set; the callers in this class select * from the table.
    ''' </summary>
    Private Shared Sub populatePrescription(ByVal ps As Prescription, ByVal reader As IDataReader)
        '   assign table fields to object fields
        ps.BeginEdit()
        ps.PrescriptionID = DBFunction.DBToInt(reader, "MIMS_PRESCRIPTION_ID")
        ps.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID")
        ps.DoctorID = DBFunction.DBToInt(reader, "STAFF_ID")
        ps.AppointmentID = DBFunction.DBToInt(reader, "APPOINTMENT_ID")
        ps.PrescriptionDate = DBFunction.DBToDate(reader("MIMS_PRESCRIPTION_DATE"))
        ps.PrescriptionType = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_TYPE"))
        ps.PrescriberNo = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PRESCRIB_NO"))
        ps.MedicareNo = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_MEDICARE_NO"))
        ps.MedicareExt = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_MEDICARE_EXT"))
        ps.DVANo = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_DVA_NO"))
        ps.SafetyNetNo = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_SAFETY_NET_NO"))
        ps.HospitalURNo = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_HOSP_UR_NO"))
        ps.WorkCoverNo = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_WORK_COV_NO"))
        ps.AusCardNo = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_AUS_CARD_NO"))
        ps.PatientTitle = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_TITLE"))
        ps.PatientFirstName = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_FNAME"))
        ps.PatientLastName = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_LNAME"))
        ps.PatientMiddleName = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_MNAME"))
        ps.PatientAddress1 = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_ADDRESS1"))
        ps.PatientAddress2 = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_ADDRESS2"))
        ps.PatientSuburb = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_SUBURB"))
        ps.PatientPostCode = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_PCODE"))
        ps.PatientState = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_STATE"))
        ps.PatientCountry = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_PAT_COUNTRY"))
        ' The raw column value is turned into text before DBToBool reads it.
        ps.BrandSubsAllowed = DBFunction.DBToBool(reader("MIMS_PRESCRIPTION_BRAND_SUBS").ToString)
        ps.ScriptNo = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_SCRIPT_NO"))
        ps.SCID = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_SCID"))
        ps.OriginalSCID = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_ORIGINAL_SCID"))
        ps.ERXStatus = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_ERX_STATUS"))
        ps.ERXGuid = DBFunction.DBtoString(reader("MIMS_PRESCRIPTION_ERX_GUID"))
        ps.CTGCode = DBFunction.DBtoString(reader("CTGCODE"))
        ' Clearing the dirty and new flags after every assignment leaves a loaded prescription
        ' counted as stored and unchanged. Without this, a later save would take the insert path.
        ps.clearDirty()
        ps.clearNew()
        ps.EndEdit()
    End Sub


#Region " Search related methods "


#Region " ISearchable implementation "


    ''' <summary>
    ''' Describes the single integer primary key MIMS_PRESCRIPTION_ID. GetMandatoryFields starts
    ''' from a fresh copy of this list.
    ''' </summary>
    Private Function GetPkFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetPkFields
        Dim pkFields As New SearchObject.Fields
        Dim fld As New SearchObject.Field
        fld.DBFieldName = "MIMS_PRESCRIPTION_ID"
        fld.DefaultHeaderName = ""
        fld.FieldType = SearchObject.FieldType.INTFIELD
        fld.TableName = TableName
        fld.XmlName = "MIMS_PRESCRIPTION_ID"
        fld.XmlTableName = TableName
        pkFields.Add(fld)
        Return pkFields
    End Function
    ''' <summary>
    ''' Lists six columns of this table for searching: the date and the prescriber, title and name
    ''' fields. When getChildren is True it also adds three child definitions: Patient and Doctor as
    ''' single related objects, and Items as a collection. Each child's own field set comes from
    ''' calling getSearchableObject on a new instance of its type, cast to
    ''' ISearchableObjectProvider.
    ''' </summary>
    Private Function GetSearchableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSearchableFields
        Dim fields As New SearchObject.Fields
        Dim fld As New SearchObject.Field
        fld.DBFieldName = "MIMS_PRESCRIPTION_DATE"
        fld.DefaultHeaderName = "Date"
        fld.DisplayName = "Date"
        fld.FieldType = SearchObject.FieldType.DATEFIELD
        fld.TableName = TableName
        fld.XmlName = "MIMS_PRESCRIPTION_DATE"
        fld.XmlTableName = TableName
        fields.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PRESCRIPTION_PRESCRIB_NO"
        fld.DefaultHeaderName = "Prescriber No"
        fld.DisplayName = "Prescriber No"
        fld.FieldType = SearchObject.FieldType.FIELD
        fld.TableName = TableName
        fld.XmlName = "MIMS_PRESCRIPTION_PRESCRIB_NO"
        fld.XmlTableName = TableName
        fields.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PRESCRIPTION_PAT_TITLE"
        fld.DefaultHeaderName = "Patient Title"
        fld.DisplayName = "Patient Title"
        fld.FieldType = SearchObject.FieldType.FIELD
        fld.TableName = TableName
        fld.XmlName = "MIMS_PRESCRIPTION_PAT_TITLE"
        fld.XmlTableName = TableName
        fields.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PRESCRIPTION_PAT_FNAME"
        fld.DefaultHeaderName = "Patient First Name"
        fld.DisplayName = "Patient First Name"
        fld.FieldType = SearchObject.FieldType.FIELD
        fld.TableName = TableName
        fld.XmlName = "MIMS_PRESCRIPTION_PAT_FNAME"
        fld.XmlTableName = TableName
        fields.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PRESCRIPTION_PAT_LNAME"
        fld.DefaultHeaderName = "Patient Last Name"
        fld.DisplayName = "Patient Last Name"
        fld.FieldType = SearchObject.FieldType.FIELD
        fld.TableName = TableName
        fld.XmlName = "MIMS_PRESCRIPTION_PAT_LNAME"
        fld.XmlTableName = TableName
        fields.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "MIMS_PRESCRIPTION_PAT_MNAME"
        fld.DefaultHeaderName = "Patient M. Name"
        fld.DisplayName = "Patient M. Name"
        fld.FieldType = SearchObject.FieldType.FIELD
        fld.TableName = TableName
        fld.XmlName = "MIMS_PRESCRIPTION_PAT_MNAME"
        fld.XmlTableName = TableName
        fields.Add(fld)

        If getChildren Then
            fld = New SearchObject.Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Patient"
            fld.FieldType = SearchObject.FieldType.SEARCHABLE_OBJECT
            fld.SubItemType = SearchObject.SubItemType.SEARCHABLE_OBJECT
            fld.TableName = "PATIENT"
            fld.RelationName = "PATIENT"
            fld.XmlName = "PATIENT"
            fld.XmlTableName = TableName
            ' MyJoinFields and RelJoinFields are matched by position: the patient_id of this table
            ' joins the patient_id of PATIENT.
            fld.MyJoinFields = New String() {"patient_id"}
            fld.RelJoinFields = New String() {"patient_id"}
            ' The cast fails at run time if the type does not implement ISearchableObjectProvider.
            fld.SearchableObject = CType(New Patient(), SearchObject.ISearchableObjectProvider).getSearchableObject(New Patient().GetType)
            fields.Add(fld)

            fld = New SearchObject.Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Doctor"
            fld.FieldType = SearchObject.FieldType.SEARCHABLE_OBJECT
            fld.SubItemType = SearchObject.SubItemType.SEARCHABLE_OBJECT
            fld.TableName = "STAFF"
            fld.RelationName = "STAFF"
            fld.XmlName = "STAFF"
            fld.XmlTableName = TableName
            fld.MyJoinFields = New String() {"staff_id"}
            fld.RelJoinFields = New String() {"staff_id"}
            fld.SearchableObject = CType(New Staff(), SearchObject.ISearchableObjectProvider).getSearchableObject(New Staff().GetType)
            fields.Add(fld)

            fld = New SearchObject.Field
            fld.DBFieldName = ""
            fld.DefaultHeaderName = ""
            fld.DisplayName = "Items"
            fld.FieldType = SearchObject.FieldType.SEARCHABLE_OBJECT
            ' COLLECTION marks a one-to-many child, where the other two children use
            ' SEARCHABLE_OBJECT for a single related row.
            fld.SubItemType = SearchObject.SubItemType.COLLECTION
            fld.TableName = "MIMS_PRESCR_ITEM"
            fld.RelationName = "MIMS_PRESCR_ITEM"
            fld.XmlName = "MIMS_PRESCR_ITEM"
            fld.XmlTableName = TableName
            fld.MyJoinFields = New String() {"MIMS_PRESCRIPTION_ID"}
            fld.RelJoinFields = New String() {"MIMS_PRESCRIPTION_ID"}
            fld.SearchableObject = CType(New PrescriptionItem(), SearchObject.ISearchableObjectProvider).getSearchableObject(New PrescriptionItem().GetType)
            fields.Add(fld)
        End If
        Return fields
    End Function



    ''' <summary>
    ''' Returns the searchable fields, with children included only when getChildren asks for them.
    ''' </summary>
    Private Function GetSelectableFields(Optional ByVal getChildren As Boolean = True) As SearchObject.Fields Implements SearchObject.ISearchableObject.GetSelectableFields
        Return GetSearchableFields(getChildren)
    End Function


    Public ReadOnly Property DisplayText() As String Implements SearchObject.ISearchableObject.DisplayText
        Get
            Return "Prescription"
        End Get

    End Property
    ''' <summary>
    ''' A new DataSetCreator is made on every call and given the report to build the data set.
    ''' </summary>
    Private Function getDataSet(ByVal rpt As SearchObject.Report) As DataSet Implements SearchObject.ISearchableObject.GetDataSet
        Dim dscrtr As New DataSetCreator
        Return dscrtr.GetDataSet(rpt)
    End Function

    ''' <summary>
    ''' Returns the same literal as TABLE_NAME; both are used to name the table.
    ''' </summary>
    Private ReadOnly Property TableName() As String Implements SearchObject.ISearchableObject.TableName
        Get
            Return "MIMS_PRESCRIPTION"
        End Get
    End Property
    ''' <summary>
    ''' Returns the primary key plus patient_id and staff_id, the same columns that the Patient and
    ''' Doctor children join on in GetSearchableFields. The list comes from GetPkFields, which
    ''' builds a new instance on each call, so adding to it changes nothing shared.
    ''' </summary>
    Public Function GetMandatoryFields() As SearchObject.Fields Implements SearchObject.ISearchableObject.GetMandatoryFields
        Dim fld As SearchObject.Field
        Dim flds As SearchObject.Fields = getPkFields()
        fld = New SearchObject.Field
        fld.DBFieldName = "patient_id"
        fld.DisplayName = ""
        fld.FieldType = SearchObject.FieldType.INTFIELD
        fld.TableName = TableName
        fld.DefaultHeaderName = ""
        fld.XmlName = "PATIENT_ID"
        fld.TableName = TableName
        fld.XmlTableName = TableName
        flds.Add(fld)

        fld = New SearchObject.Field
        fld.DBFieldName = "staff_id"
        fld.DisplayName = ""
        fld.FieldType = SearchObject.FieldType.INTFIELD
        fld.TableName = TableName
        fld.DefaultHeaderName = ""
        fld.XmlName = "STAFF_ID"
        fld.TableName = TableName
        fld.XmlTableName = TableName
        flds.Add(fld)

        Return flds
    End Function

    ''' <summary>
    ''' Delegates to a new DataSetCreator, passing this table's name.
    ''' </summary>
    Private Function getWhereCond(ByVal rpt As SearchObject.Report) As String Implements SearchObject.ISearchableObject.GetWhereCond
        Dim dscrtr As New DataSetCreator
        Return dscrtr.getWhereCond(rpt, TableName)
    End Function
    ''' <summary>
    ''' The object type reported is Prescription, not this data-layer class.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements SearchObject.ISearchableObject.ObjectType
        Get
            Return GetType(Prescription)
        End Get
    End Property
#End Region

#End Region


    ''' <summary>
    ''' Fetches the newest EPRESC_LOG payload for the SCID, restricted to status 1 and message types
    ''' ERX001 or ERX027, and decodes its bytes as UTF-8. Returns Nothing when no row matches, the
    ''' payload is empty, or anything fails.
    ''' </summary>
    Public Shared Function GetPayload(ByVal scid As String) As String
        Dim hdlr As IDBHandler
        Dim res As String
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = "select first 1 PAYLOAD from EPRESC_LOG where EPRESC_SCID = @SCID and EPRESC_STATUS = 1 and (EPRESC_MSGTYPE = 'ERX001' or EPRESC_MSGTYPE = 'ERX027') order by EPRESC_LOG_DATETIME DESC"
            AddParam(cmd, "@SCID", scid)
            Dim reader As FirebirdSql.Data.FirebirdClient.FbDataReader = hdlr.executeQry(cmd)
            If reader.Read Then

                Dim data() As Byte
                ' Calling GetBytes with a Nothing buffer returns the field's total length without
                ' copying. This lets the array be sized exactly before the real read.
                Dim bufferSize As Integer = reader.GetBytes(0, 0, Nothing, 0, 0)

                If (bufferSize > 0) Then
                    ' VB array bounds are upper indexes, so a 2048-byte payload needs New
                    ' Byte(2047).
                    data = New Byte(bufferSize - 1) {}
                    bufferSize = reader.GetBytes(0, 0, data, 0, data.Length)


                    ' The payload bytes are decoded as UTF-8 so non-ASCII characters survive.
                    res = System.Text.Encoding.UTF8.GetString(data)

                End If
            End If

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=True)
            res = Nothing
        End Try
        Return res
    End Function


    ''' <summary>
    ''' Runs the same query as GetPayload but writes the raw bytes to payload.xml in the
    ''' application's startup folder and returns that path. Each call overwrites the same file.
    ''' Returns Nothing when no row matches, the payload is empty, or anything fails.
    ''' </summary>
    Public Shared Function GetPayloadPath(ByVal scid As String) As String
        Dim res As String = Nothing
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = "select first 1 PAYLOAD from EPRESC_LOG where EPRESC_SCID = @SCID and EPRESC_STATUS = 1 and (EPRESC_MSGTYPE = 'ERX001' or EPRESC_MSGTYPE = 'ERX027') order by EPRESC_LOG_DATETIME DESC"
            AddParam(cmd, "@SCID", scid)
            Dim reader As FirebirdSql.Data.FirebirdClient.FbDataReader = hdlr.executeQry(cmd)
            If reader.Read Then

                Dim data() As Byte
                Dim bufferSize As Integer = reader.GetBytes(0, 0, Nothing, 0, 0)


                If (bufferSize > 0) Then
                    data = New Byte(bufferSize - 1) {}
                    bufferSize = reader.GetBytes(0, 0, data, 0, data.Length)
                    res = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "payload.xml")
                    System.IO.File.WriteAllBytes(res, data)
                End If
            End If

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=True)
            res = Nothing
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Sets EPRESC_STATUS to 9 for the item, both in the database and on the object. The object is
    ''' changed only after the command succeeds. Nothing is returned, and errors are not raised.
    ''' </summary>
    Public Shared Function Cancel(ByVal item As PrescriptionItem)
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As String = "update MIMS_PRESCR_ITEM set EPRESC_STATUS = " & 9 & " where MIMS_PR_ITEM_ITEM_ID = " & item.PrescriptionItemID
            hdlr.executeCmd(cmd)
            item.BeginEdit()
            item.EPrescStatus = 9
            item.EndEdit()
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=True)
        End Try
    End Function

    ''' <summary>
    ''' Updates an existing log row by EPRESC_LOG_ID. Ids of 0 or less are ignored. The status and
    ''' id are spliced into the text; the message, acknowledgement time and payload are bound as
    ''' parameters, with the PAYLOAD column taking msgPayload. Errors are not raised.
    ''' </summary>
    Public Shared Function LogStatus(ByVal id As Integer, ByVal status As Integer, ByVal msg As String, ByVal payLoad As String, ByVal ackTime As DateTime?, ByVal msgPayload As String)
        If id <= 0 Then Exit Function
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler

            If String.IsNullOrEmpty(msg) Then
                msg = Nothing
            ElseIf msg.Length > 100 Then
                ' Messages are capped at 100 characters: a 130-character message keeps its first
                ' 100. An empty message is stored as NULL.
                msg = msg.Substring(0, 100)
            End If

            Dim sql As String = "update EPRESC_LOG set EPRESC_STATUS = " & status & ", EPRESC_MSG = @EPRESC_MSG, EPRESC_ACK_DATETIME = @EPRESC_ACK_DATETIME, PAYLOAD = @PAYLOAD where EPRESC_LOG_ID = " & id
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = sql
            AddParam(cmd, "@EPRESC_MSG", msg)
            If ackTime.HasValue Then
                ' A given acknowledgement time is converted to UTC, matching the UTC times that
                ' Log writes. An empty ackTime is bound as-is.
                AddParam(cmd, "@EPRESC_ACK_DATETIME", ackTime.Value.ToUniversalTime)
            Else
                AddParam(cmd, "@EPRESC_ACK_DATETIME", ackTime)
            End If

            AddParam(cmd, "@PAYLOAD", msgPayload)
            hdlr.executeCmd(cmd)
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=True)
        End Try
    End Function
    ''' <summary>
    ''' Reserves the next SEQ_EPRESC_LOG_ID and inserts a log row with the current UTC time and the
    ''' given details. Returns that id so a later LogStatus call can update the same row. If the
    ''' insert fails after the id is drawn, the drawn id is still returned; if drawing fails, 0 is
    ''' returned.
    ''' </summary>
    Public Shared Function Log(ByVal staffID As Integer, ByVal patientID As Integer?, ByVal scid As String, ByVal conformanceID As String, ByVal uniqId As String, ByVal tokens As List(Of ElectronicAddress), ByVal ihi As String, ByVal mstType As String, ByVal action As String, ByVal status As Integer) As Integer
        Dim id As Integer = 0
        Dim hdlr As IDBHandler
        Try
            Dim sql As String = "select GEN_ID(SEQ_EPRESC_LOG_ID,1) from rdb$database"
            Dim strTokens As String = Nothing
            If Not tokens Is Nothing Then
                For Each tk In tokens
                    ' Concatenating onto Nothing treats it as an empty string. Token values "A"
                    ' and "B" build "A,B,", and the trailing comma is trimmed below. A missing or
                    ' empty list leaves Nothing, which stores NULL.
                    strTokens &= tk.Value & ","
                Next
                If Not String.IsNullOrEmpty(strTokens) Then
                    strTokens = strTokens.TrimEnd(",")
                End If
            End If
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim read As IDataReader = hdlr.executeQry(sql)
            If read.Read Then
                id = read.GetInt32(0)
            End If
            ' The reader is closed before the same handler runs the insert.
            read.Close()
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            sql = "insert into EPRESC_LOG (EPRESC_LOG_ID,EPRESC_LOG_DATETIME,EPRESC_STAFF_ID,EPRESC_PATIENT_ID,EPRESC_SCID,EPRESC_CONF_ID,EPRESC_UNIQID,EPRESC_ADDRESSES,EPRESC_IHI,EPRESC_MSGTYPE,EPRESC_ACTION,EPRESC_STATUS)"
            sql &= " values (@EPRESC_LOG_ID,@EPRESC_LOG_DATETIME,@EPRESC_STAFF_ID,@EPRESC_PATIENT_ID,@EPRESC_SCID,@EPRESC_CONF_ID,@EPRESC_UNIQID,@EPRESC_ADDRESSES,@EPRESC_IHI,@EPRESC_MSGTYPE,@EPRESC_ACTION,@EPRESC_STATUS)"
            cmd.CommandText = sql
            AddParam(cmd, "@EPRESC_LOG_ID", id)
            AddParam(cmd, "@EPRESC_LOG_DATETIME", DateTime.UtcNow)
            AddParam(cmd, "@EPRESC_STAFF_ID", staffID)
            AddParam(cmd, "@EPRESC_PATIENT_ID", patientID)
            AddParam(cmd, "@EPRESC_SCID", scid)
            AddParam(cmd, "@EPRESC_CONF_ID", conformanceID)
            AddParam(cmd, "@EPRESC_UNIQID", uniqId)
            AddParam(cmd, "@EPRESC_ADDRESSES", strTokens)
            AddParam(cmd, "@EPRESC_IHI", ihi)
            AddParam(cmd, "@EPRESC_MSGTYPE", mstType)
            AddParam(cmd, "@EPRESC_ACTION", action)
            AddParam(cmd, "@EPRESC_STATUS", status)
            hdlr.executeCmd(cmd)

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, ignoreError:=True)

        End Try
        Return id
    End Function

    ''' <summary>
    ''' Runs the given SQL and maps every row to an EprescLog through SetLogData. The SQL must
    ''' supply every column SetLogData reads, including PATIENT_NAME and STAFF_CODE, as GetLog does.
    ''' A handler is borrowed only when the caller passes none, and tmpHdlr is the handler freed
    ''' afterwards, so a caller's handler is left to the caller.
    ''' </summary>
    Public Shared Function GetLogCollection(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As List(Of EprescLog)
        Dim tmpHdlr As IDBHandler = Nothing
        Dim result As List(Of EprescLog)
        Dim it As EprescLog = Nothing
        result = New List(Of EprescLog)
        If hdlr Is Nothing Then
            tmpHdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            hdlr = tmpHdlr
        End If
        Try
            Dim rd As IDataReader = hdlr.executeQry(sql)

            Do While rd.Read
                it = New EprescLog
                SetLogData(it, rd)
                result.Add(it)
            Loop
            rd.Close()
            DBPoolHandlerFactory.getInstance.freeDBHandler(tmpHdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(tmpHdlr, True)
            Throw
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Copies one log row onto item using the FBDBFunction helpers imported at the top. Missing
    ''' columns cause the read to fail.
    ''' </summary>
    Public Shared Sub SetLogData(ByVal item As EprescLog, ByVal reader As IDataReader)
        item.LogID = DBToInt(reader, "EPRESC_LOG_ID")
        item.LogDate = DBToDateTime(reader.Item("EPRESC_LOG_DATETIME"))
        item.StaffID = DBToInt(reader, "EPRESC_STAFF_ID")
        item.PatientID = DBToInt(reader, "EPRESC_PATIENT_ID")
        item.SCID = DBtoString(reader.Item("EPRESC_SCID"))
        item.ConfID = DBtoString(reader.Item("EPRESC_CONF_ID"))
        item.UniqID = DBtoString(reader.Item("EPRESC_UNIQID"))
        item.Addresses = DBtoString(reader.Item("EPRESC_ADDRESSES"))
        item.IHI = DBtoString(reader.Item("EPRESC_IHI"))
        item.MsgType = DBtoString(reader.Item("EPRESC_MSGTYPE"))
        item.Action = DBtoString(reader.Item("EPRESC_ACTION"))
        item.Status = DBToInt(reader, "EPRESC_STATUS")
        item.MSG = DBtoString(reader.Item("EPRESC_MSG"))
        item.AckTime = DBToNullTimestamp(reader.Item("EPRESC_ACK_DATETIME"))
        item.PatientName = DBtoString(reader.Item("PATIENT_NAME"))
        item.StaffUser = DBtoString(reader.Item("STAFF_CODE"))
    End Sub
    ''' <summary>
    ''' Loads log rows between two date strings, inclusive at both ends. CDate parses the strings
    ''' using the current culture, and the results are converted to UTC to match the UTC times that
    ''' Log stores. Left joins keep rows that have no matching staff or patient. The patient name is
    ''' built as last name, a space, then first name.
    ''' </summary>
    Public Shared Function GetLog(ByVal frmDate As String, ByVal toDate As String) As List(Of EprescLog)
        Dim sql As String
        sql = "select EPRESC_LOG.EPRESC_LOG_ID,EPRESC_LOG.EPRESC_LOG_DATETIME,EPRESC_LOG.EPRESC_STAFF_ID,EPRESC_LOG.EPRESC_PATIENT_ID,EPRESC_LOG.EPRESC_SCID,EPRESC_LOG.EPRESC_CONF_ID,EPRESC_LOG.EPRESC_UNIQID,EPRESC_LOG.EPRESC_ADDRESSES,EPRESC_LOG.EPRESC_IHI,EPRESC_LOG.EPRESC_MSGTYPE,EPRESC_LOG.EPRESC_ACTION,EPRESC_LOG.EPRESC_STATUS,EPRESC_LOG.EPRESC_MSG,EPRESC_LOG.EPRESC_ACK_DATETIME, staff.STAFF_CODE, patient.PATIENT_LNAME || ' ' || patient.patient_fname as patient_name from EPRESC_LOG " _
              & " left join staff on EPRESC_LOG.EPRESC_STAFF_ID = STAFF.STAFF_ID" _
              & " left join patient on patient.PATIENT_ID =  EPRESC_LOG.EPRESC_PATIENT_ID" _
              & " where EPRESC_LOG_DATETIME >= " & DateTimeNullToDB(CDate(frmDate).ToUniversalTime) & " and EPRESC_LOG_DATETIME <= " & DateTimeNullToDB(CDate(toDate).ToUniversalTime)
        Return GetLogCollection(sql)
    End Function

    ''' <summary>
    ''' Stores the current local time as text in the dd/MM/yyyy HH:mm:ss layout.
    ''' GetTempDisableEprescTime parses exactly this layout, so the two formats must stay identical.
    ''' </summary>
    Public Shared Sub TempDisableEPResc()
        UserPrefDBLayer.UpdateSysPref(SysPrefNew.TempEprescDisableDateTime, Nothing, Now.ToString("dd\/MM\/yyyy HH:mm:ss"))
    End Sub
    ''' <summary>
    ''' Reads back the time stored by TempDisableEPResc. Returns Nothing when there is no row, the
    ''' value is NULL, or it does not parse. The command is run directly with ExecuteReader rather
    ''' than through the handler's query method.
    ''' </summary>
    Public Shared Function GetTempDisableEprescTime() As DateTime?
        Dim result As DateTime? = Nothing
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = "select PREF_STR from SYS_PREF where PREF_ID = " & SysPrefNew.TempEprescDisableDateTime
            Dim read As FirebirdSql.Data.FirebirdClient.FbDataReader = cmd.ExecuteReader
            If read.Read Then
                Dim s As String = read.GetString(0)
                ' The exact format with InvariantCulture rejects any other layout; the resulting
                ' exception leaves result as Nothing.
                result = DateTime.ParseExact(s, "dd\/MM\/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
            End If
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Looks up the description of the MPP-type, non-obsolete AMT entry linked to the product, form
    ''' and pack codes, using the first matching row. The text is cut at its first comma: "Name,
    ''' extra" becomes "Name". A comma at position 0 is not cut, since idx must be above 0. Returns
    ''' Nothing on no match or on failure.
    ''' </summary>
    Public Shared Function GetAMTGenName(ByVal prodCode As Integer, ByVal formCode As Integer, ByVal packCode As Integer) As String
        Dim hdlr As IDBHandler
        Dim sql As String = "select mims_amt_desc.AMTDESC from mims_amt_desc, mims_link_amt where mims_amt_desc.AMTCODE = mims_link_amt.AMTCODE and mims_amt_desc.OBSOLATE='0' and mims_amt_desc.AMTTYPE = 'MPP' and mims_link_amt.PRODUCTCODE = @PRODUCTCODE and mims_link_amt.FORMCODE=@FORMCODE and mims_link_amt.PACKCODE=@PACKCODE"
        Dim res As String = Nothing
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = sql
            AddParam(cmd, "@PRODUCTCODE", prodCode)
            AddParam(cmd, "@FORMCODE", formCode)
            AddParam(cmd, "@PACKCODE", packCode)
            Dim read As FirebirdSql.Data.FirebirdClient.FbDataReader = cmd.ExecuteReader()
            If read.Read Then
                res = DBtoString(read("AMTDESC"))
                Dim idx As Integer = res.IndexOf(",")
                If idx > 0 Then
                    res = res.Substring(0, idx)
                End If
            End If

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Sets PRESC_STATUS to 9 for the item ID; this is a different column from the one Cancel sets.
    ''' No object is updated, and the result is always Nothing, because res is never assigned.
    ''' </summary>
    Public Shared Function CancelRx(ByVal id As Integer) As String
        Dim hdlr As IDBHandler
        Dim sql As String = "update MIMS_PRESCR_ITEM set PRESC_STATUS = 9 where MIMS_PR_ITEM_ITEM_ID = " & id
        Dim res As String = Nothing
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            hdlr.executeCmd(sql)
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Looks up the description by AMT code alone, with no obsolete or type filter, and applies the
    ''' same cut at the first comma.
    ''' </summary>
    Public Shared Function GetAMTGenName(ByVal amtCode As String) As String

        Dim hdlr As IDBHandler
        Dim sql As String = "select mims_amt_desc.AMTDESC from mims_amt_desc where mims_amt_desc.AMTCODE = @AMTCODE"
        Dim res As String = Nothing
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = sql
            AddParam(cmd, "@AMTCODE", amtCode)

            Dim read As FirebirdSql.Data.FirebirdClient.FbDataReader = cmd.ExecuteReader()
            If read.Read Then
                res = DBtoString(read("AMTDESC"))
                Dim idx As Integer = res.IndexOf(",")
                If idx > 0 Then
                    res = res.Substring(0, idx)
                End If
            End If

            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Combines RxFlags values from every mims_supp_flag row that matches the product and form
    ''' codes. Flag IDs map as follows: 5 to S8, 8 to LEMI, 9 to LMBC, 14 to S4B, 10 to NSWS4D and
    ''' 11 to TASS4D; other IDs are ignored. For example, rows with IDs 5 and 9 give S8 Or LMBC. No
    ''' rows gives the default value with no flags, and a failure returns whatever was gathered
    ''' before it.
    ''' </summary>
    Public Shared Function GetFlag(ByVal prodCode As Integer, ByVal formCode As Integer, ByVal packCode As Integer) As RxFlags
        Dim res As RxFlags
        Dim hdlr As IDBHandler
        Try
            hdlr = DBPoolHandlerFactory.getInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = hdlr.getCommand
            cmd.CommandText = "select * from mims_supp_flag where PRODUCTCODE = @PRODUCTCODE and FORMCODE = @FORMCODE "
            AddParam(cmd, "@PRODUCTCODE", prodCode)
            AddParam(cmd, "@FORMCODE", formCode)
            AddParam(cmd, "@PACKCODE", packCode)
            Dim read As FirebirdSql.Data.FirebirdClient.FbDataReader = cmd.ExecuteReader()
            Dim flagId As Integer
            Dim val As String
            Do While read.Read
                flagId = DBToInt("FLAGID", read)
                val = DBtoString(read("STRFLAGVAL"))
                If flagId = 5 Then
                    res = res Or RxFlags.S8
                ElseIf flagId = 8 Then
                    res = res Or RxFlags.LEMI
                    If Trim(val).ToUpper.Contains("ACTIVE INGREDIENTS") Then
                        RS_IMG_F1 = res Or 16
                    End If
                ElseIf flagId = 9 Then
                    res = res Or RxFlags.LMBC
                ElseIf flagId = 14 Then
                    res = res Or RxFlags.S4B
                ElseIf flagId = 10 Then
                    res = res Or RxFlags.NSWS4D
                ElseIf flagId = 11 Then
                    res = res Or RxFlags.TASS4D
                End If
            Loop
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.getInstance.freeDBHandler(hdlr, False)
        End Try
        Return res
    End Function
End Class
