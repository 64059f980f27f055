' Reads and writes staff_away rows through handlers taken from DBPoolHandlerFactory. Readers run a
' query, map each row with setStaffAway, and return one record, a list, or a per-staff hashtable,
' releasing their handler in Finally. Writers call stored procedures on a handler passed in, so
' Save can run all its inserts, updates and deletes on one handler. Failures are traced when the
' trace switch is enabled and rethrown as a plain Exception with a new message.
Imports System
Imports System.Data
Public Class StaffAwayDBLayer

#Region " Single Entry "


    ''' <summary>
    ''' Each matching row builds a new record with the requested id, so the last row read is
    ''' returned; if no row matches, the result is Nothing.
    ''' </summary>
    Public Shared Function getAwayStaffById(ByVal id As Integer) As StaffAway
        Dim sql As String = "select * from staff_away where staff_away_id =" & id
        Dim hdlr As HWSCommon.IDBHandler
        Dim Away As StaffAway
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            While rdr.Read
                Away = New StaffAway(id)
                setStaffAway(rdr, Away)
                ' setStaffAway goes through the property setters, which mark the record dirty;
                ' clearing here makes a record just read count as unchanged, so Save skips it
                ' unless it is edited.
                Away.clearDirty()
            End While
        Catch exp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: getAwayStaffById " & exp.Message)
            Throw New Exception("Could not retrieve staff by ID! (StaffAwayDBLayer)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        End Try
        Return Away
    End Function

    ''' <summary>
    ''' Reads v_date from every row of system_date, so the last row read wins; an empty table
    ''' returns the default DateTime, midnight on 1 January of year 1.
    ''' </summary>
    Public Shared Function getSystemDate() As DateTime
        Dim d As DateTime
        Dim sql As String = "select * from system_date"
        Dim hdlr As HWSCommon.IDBHandler
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            While rdr.Read
                d = HWSCommon.DBFunction.DBToDate(rdr("v_date"))
            End While
        Catch exp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: getSystemDate " & exp.Message)
            Throw New Exception("Could not retrieve system date! (StaffAwayDBLayer)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        End Try
        Return d
    End Function

    ''' <summary>
    ''' Runs on the caller's handler and never releases it; the caller owns the handler.
    ''' </summary>
    Public Shared Sub Delete(ByVal a_ID As Integer, ByVal s_id As Integer, ByVal hdlr As HWSCommon.IDBHandler)
        Dim cmdSql As String = "execute procedure staff_away_delete( " & a_ID & ", " & s_id & ")"
        Try
            hdlr.executeCmd(cmdSql)
        Catch exp As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: Delete " & exp.Message)
            Throw New Exception("Could not delete staff details! (StaffAwayDBLayer)")
        End Try
    End Sub

    ''' <summary>
    ''' a_ID is the away row id and s_id the staff id; the flag goes through CStr first, so BoolToDB
    ''' receives "True" or "False".
    ''' </summary>
    Public Shared Sub Update(ByVal a_ID As Integer, ByVal s_id As Integer, dt1 As Date, dt2 As Date, seeResults As Boolean, ByVal hdlr As HWSCommon.IDBHandler)
        Dim cmdSql As String = "execute procedure staff_away_update( " & a_ID & ", " & s_id & ", " & HWSCommon.DBFunction.DateToDB(dt1) & ", " & HWSCommon.DBFunction.DateToDB(dt2) & ", " & HWSCommon.DBFunction.BoolToDB(CStr(seeResults)) & ")"
        Try
            hdlr.executeCmd(cmdSql)
        Catch exp As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: update " & exp.Message)
            Throw New Exception("Could not update staff details! (StaffAwayDBLayer)")
        End Try
    End Sub

    ''' <summary>
    ''' Staff id and key come from the StaffDetails passed in, not from an away record, and no away
    ''' id is sent.
    ''' </summary>
    Public Shared Sub Add(ByVal s As StaffDetails, ByVal fromD As DateTime, ByVal toD As DateTime, seeresults As Boolean, ByVal hdlr As HWSCommon.IDBHandler)
        Dim cmdSql As String = "execute procedure staff_away_insert( " & s.ID & ", " & HWSCommon.DBFunction.StringToDB(s.Key, False, True, True) & ", " & HWSCommon.DBFunction.DateToDB(fromD) & ", " & HWSCommon.DBFunction.DateToDB(toD) & ", " & HWSCommon.DBFunction.BoolToDB(CStr(seeresults)) & ")"
        Try
            hdlr.executeCmd(cmdSql)
        Catch exp As Exception
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: Add " & exp.Message)
            Throw New Exception("Could not add new record! (StaffAwayDBLayer)")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts each group entry whose IsNew is True and updates stored entries whose isDirty is
    ''' True, skipping all others; for example, a group holding one new entry and one clean stored
    ''' entry makes exactly one Add call. Deletes run only after every insert and update. IsNew and
    ''' isDirty are left unchanged on the entries.
    ''' </summary>
    Public Shared Sub Save(ByVal AwayColls As StaffAwayCollsCollection, ByVal delColl As StaffAwayCollection)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim hdlr As HWSCommon.IDBHandler
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            For i = 0 To AwayColls.Count - 1
                For j = 0 To AwayColls(i).AwayCollection.Count - 1
                    If AwayColls(i).AwayCollection(j).IsNew Then
                        Add(AwayColls(i).AwayStaff, AwayColls(i).AwayCollection(j).AwayDate, AwayColls(i).AwayCollection(j).RetDate, AwayColls(i).AwayCollection(j).AllowResults, hdlr)
                    ElseIf Not AwayColls(i).AwayCollection(j).IsNew AndAlso AwayColls(i).AwayCollection(j).isDirty Then
                        Update(AwayColls(i).AwayCollection(j).ID, AwayColls(i).AwayCollection(j).StaffID, AwayColls(i).AwayCollection(j).AwayDate, AwayColls(i).AwayCollection(j).RetDate, AwayColls(i).AwayCollection(j).AllowResults, hdlr)
                    End If
                Next
            Next
            ' Each record in delColl is deleted by ID and StaffID with no IsNew check, so a record
            ' that was never stored is sent with ID -1.
            For i = 0 To delColl.Count - 1
                Delete(delColl(i).ID, delColl(i).StaffID, hdlr)
            Next
        Catch exp As Exception
            ' The catch path releases the handler with True, where every other release passes
            ' False; the Finally block then runs as well.
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, True)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: Save " & exp.Message)
            Throw New Exception("Error saving records")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        End Try
    End Sub


#End Region

#Region " Collection "


    ''' <summary>
    ''' Each record takes its id from the staff_away_id column; a staff id with no rows yields an
    ''' empty collection, not Nothing.
    ''' </summary>
    Public Shared Function getAwayStaffByStaffID(ByVal id As Integer) As StaffAwayCollection
        Dim sql As String
        Dim hdlr As HWSCommon.IDBHandler
        Dim c As New StaffAwayCollection
        sql = "select * from staff_away where staff_id = " & id
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            While rdr.Read

                Dim Away As New StaffAway(CInt(rdr("staff_away_id")))
                setStaffAway(rdr, Away)
                Away.clearDirty()
                c.Add(Away)
            End While
        Catch exp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: getAwayStaffByStaffID " & exp.Message)
            Throw New Exception("Could not retrieve staff by names! (StaffAwayDBLayer)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        End Try
        Return c
    End Function

    ''' <summary>
    ''' Returns a table keyed by Integer staff number, each value holding that staff member's
    ''' absences ending today or later; staff with none get no key. A Nothing argument returns an
    ''' empty table before any query runs.
    ''' </summary>
    Public Shared Function getFutureAwaysInStaffHash(ByVal staffs As Collection) As Hashtable
        Dim sql As String
        Dim hdlr As HWSCommon.IDBHandler
        Dim hash As New Hashtable
        sql = "select * from staff_away where "
        sql &= "  STAFF_AWAY_TO >= " & HWSCommon.DBFunction.DateToDB(Today)
        If staffs Is Nothing Then
            Return hash
        End If
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            While rdr.Read
                ' Built with the parameterless constructor and never cleared, so these records
                ' keep IsNew True, ID -1 and isDirty True after mapping.
                Dim away As New StaffAway()
                Dim c As StaffAwayCollection
                Dim staffNo As Integer
                setStaffAway(rdr, away)
                staffNo = CInt(rdr("staff_id"))
                'go through the staff collection and find the right staff id
                Dim i As Integer
                ' A VB Collection is indexed from 1, and every entry is checked: listing staff 5
                ' twice with one row for staff 5 gives hash(5) two references to the same record.
                ' Rows for staff not listed are dropped.
                For i = 1 To staffs.Count
                    ' This replaces the staff_id just read; the match itself uses away.StaffID,
                    ' which setStaffAway filled from that column.
                    staffNo = CInt(staffs.Item(i))
                    If staffNo = away.StaffID Then
                        'found the staff id
                        'check if the id is already in the hash
                        If hash.Contains(staffNo) Then
                            'if it is, take its collection from the hash
                            c = CType(hash.Item(staffNo), StaffAwayCollection)
                        Else
                            'if not
                            'create a new collection for this staff
                            c = New StaffAwayCollection()
                            'add it to the hash
                            hash.Add(staffNo, c)
                        End If
                        c.Add(away)
                    End If
                Next
            End While
        Catch exp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: getAwayStaffByStaffID " & exp.Message)
            Throw New Exception("Could not retrieve staff by names! (StaffAwayDBLayer)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        End Try
        Return hash
    End Function

    ''' <summary>
    ''' Keeps only rows whose STAFF_AWAY_TO is today or later, so an absence ending today is
    ''' included and one that ended yesterday is not.
    ''' </summary>
    Public Shared Function getFutureAwaysByStaffID(ByVal id As Integer) As StaffAwayCollection
        Dim sql As String
        Dim hdlr As HWSCommon.IDBHandler
        Dim c As New StaffAwayCollection
        sql = "select * from staff_away where staff_id = " & id
        sql &= " and STAFF_AWAY_TO >= " & HWSCommon.DBFunction.DateToDB(Today)
        Try
            hdlr = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler
            Dim rdr As IDataReader = hdlr.executeQry(sql)
            While rdr.Read

                Dim Away As New StaffAway(CInt(rdr("staff_away_id")))
                setStaffAway(rdr, Away)
                Away.clearDirty()
                c.Add(Away)
            End While
        Catch exp As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
            Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "Class: StaffAwayDBLayer Method: getAwayStaffByStaffID " & exp.Message)
            Throw New Exception("Could not retrieve staff by names! (StaffAwayDBLayer)")
        Finally
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(hdlr, False)
        End Try
        Return c
    End Function

#End Region

    ''' <summary>
    ''' Assigns through the public setters, so each field whose value differs from the record's
    ''' current value raises change events and marks the record dirty; loaders of stored rows clear
    ''' the flag afterwards.
    ''' </summary>
    Private Shared Sub setStaffAway(ByVal reader As IDataReader, ByVal s As StaffAway)

        s.StaffID = CInt(reader("staff_id"))
        s.Code = HWSCommon.DBFunction.DBtoString(reader("staff_code").ToString)
        s.AwayDate = HWSCommon.DBFunction.DBToDate(reader("staff_away_from"))
        s.RetDate = HWSCommon.DBFunction.DBToDate(reader("staff_away_to"))
        s.AllowResults = HWSCommon.DBFunction.DBToBool(reader("STAFF_AWAY_ALLOW_RESULTS"))
    End Sub

End Class
