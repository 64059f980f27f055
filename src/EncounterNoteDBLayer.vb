Option Explicit On

Imports HWSCommon
Imports HWSCommon.DBFunction
Imports HWSCommon.ErrorHandler
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Reads the consultation notes of a patient (PATIENT_ENCOUNTER) with the name of the staff member
''' who wrote each one. Each method takes a handler from the pool and frees it again, unless the
''' caller supplied one.
''' </summary>
Public Class EncounterNoteDBLayer

#Region " Database Constants "
    Private Const TABLE_NAME As String = "PATIENT_ENCOUNTER"
    Private Const ID_FIELD As String = "PATIENT_E_ID"
    Private Const PATIENT_ID_FIELD As String = "PATIENT_ID"
    Private Const SELECT_SQL As String = "select PATIENT_ENCOUNTER.*, STAFF.STAFF_TITLE, STAFF.STAFF_FNAME, STAFF.STAFF_LNAME" & _
        " from PATIENT_ENCOUNTER left join STAFF on STAFF.STAFF_CODE = PATIENT_ENCOUNTER.PATIENT_E_STAFF_CODE" & _
        " where PATIENT_ENCOUNTER.PATIENT_ID = @PATIENT_ID"
    ''' <summary>
    ''' How many notes one call reads when not all are asked for; EncounterNotes.HasMoreNotes tells
    ''' whether older ones are left.
    ''' </summary>
    Public Const PAGE_SIZE As Integer = 20
#End Region

#Region " Helper Methods "
    Private Shared Sub populateObject(ByVal item As EncounterNote, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBToInt(reader, ID_FIELD, False)
        item.PatientID = DBToInt(reader, PATIENT_ID_FIELD, False)
        item.NotesDate = DBToDate(reader.Item("PATIENT_E_DATE"))
        item.CreateTime = DBToTime(reader.Item("PATIENT_E_CREATE_TIME"))
        item.StaffCode = DBtoString(reader.Item("PATIENT_E_STAFF_CODE"))
        item.StaffTitle = DBtoString(reader.Item("STAFF_TITLE"))
        item.StaffFirstName = DBtoString(reader.Item("STAFF_FNAME"))
        item.StaffLastName = DBtoString(reader.Item("STAFF_LNAME"))
        item.Subject = DBtoString(reader.Item("PATIENT_E_SUBJECT"))
        item.Notes = DBtoString(reader.Item("PATIENT_E_NOTES"))
        item.RtfNote = DBtoString(reader.Item("PATIENT_E_RTF_NOTES"))
        item.XML = DBtoString(reader.Item("PATIENT_E_XML"))
        item.IsSoap = DBToBool(reader.Item("PATIENT_E_IS_SOAP"))
        item.Subjective = DBtoString(reader.Item("PATIENT_E_SUBJECTIVE"))
        item.Objective = DBtoString(reader.Item("PATIENT_E_OBJECTIVE"))
        item.Plan = DBtoString(reader.Item("PATIENT_E_PLAN"))
        ' A freshly loaded note counts as stored and unchanged.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Runs the command and appends its notes to the collection. With a maximum above zero, at most
    ''' that many are read and HasMoreNotes tells whether more rows were left.
    ''' </summary>
    Private Shared Function getCollection(ByVal cmd As FbCommand, ByVal notes As EncounterNotes, ByVal max As Integer) As EncounterNotes
        Dim reader As IDataReader
        Dim count As Integer = 0
        If notes Is Nothing Then notes = New EncounterNotes
        notes.HasMoreNotes = False
        reader = cmd.ExecuteReader()
        Try
            While reader.Read
                If max > 0 AndAlso count >= max Then
                    notes.HasMoreNotes = True
                    Exit While
                End If
                Dim note As New EncounterNote
                populateObject(note, reader)
                notes.Add(note)
                count += 1
            End While
        Finally
            reader.Close()
        End Try
        ' Notes just read are not changes of the list.
        notes.clearDirty()
        Return notes
    End Function

    Private Shared Function runQuery(ByVal sql As String, ByVal params As Hashtable, ByVal notes As EncounterNotes, ByVal max As Integer, ByVal nhdlr As IDBHandler) As EncounterNotes
        Dim lhdlr As IDBHandler
        Try
            If nhdlr Is Nothing Then
                lhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
            Else
                lhdlr = nhdlr
            End If
            Dim cmd As FbCommand = lhdlr.getCommand
            cmd.CommandText = sql
            Dim key As String
            For Each key In params.Keys
                cmd.Parameters.Add(key, params(key))
            Next
            notes = getCollection(cmd, notes, max)
        Catch ex As Exception
            Trace.WriteLineIf(TraceBS.Enabled, "Error reader EncounterNote method getCollection:" & ex.Message)
            Throw ex
        Finally
            ' A handler supplied by the caller is left for the caller to free.
            If nhdlr Is Nothing Then
                DBPoolHandlerFactory.GetInstance.freeDBHandler(lhdlr, False)
            End If
        End Try
        Return notes
    End Function
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' The notes of a patient, optionally only those dated from fromDate to toDate (either may be
    ''' Nothing), in date and time order, the latest first when latestFirst is set. With loadAll
    ''' False only the first PAGE_SIZE notes are read and notes.HasMoreNotes tells whether more are
    ''' left. The notes are appended to the collection passed in, or to a new one.
    ''' </summary>
    Public Shared Function GetByPatientID(ByVal id As Integer, _
                                          ByVal notes As EncounterNotes, _
                                          ByVal fromDate As Nullable(Of Date), _
                                          ByVal toDate As Nullable(Of Date), _
                                          ByVal loadAll As Boolean, _
                                          ByVal latestFirst As Boolean) As EncounterNotes
        Dim sql As String = SELECT_SQL
        Dim params As New Hashtable
        params("@PATIENT_ID") = id
        If fromDate.HasValue Then
            sql &= " and PATIENT_ENCOUNTER.PATIENT_E_DATE >= @FROM_DATE"
            params("@FROM_DATE") = fromDate.Value.Date
        End If
        If toDate.HasValue Then
            sql &= " and PATIENT_ENCOUNTER.PATIENT_E_DATE <= @TO_DATE"
            params("@TO_DATE") = toDate.Value.Date
        End If
        If latestFirst Then
            sql &= " order by PATIENT_ENCOUNTER.PATIENT_E_DATE desc, PATIENT_ENCOUNTER.PATIENT_E_CREATE_TIME desc, PATIENT_ENCOUNTER.PATIENT_E_ID desc"
        Else
            sql &= " order by PATIENT_ENCOUNTER.PATIENT_E_DATE, PATIENT_ENCOUNTER.PATIENT_E_CREATE_TIME, PATIENT_ENCOUNTER.PATIENT_E_ID"
        End If
        Return runQuery(sql, params, notes, IIf(loadAll, 0, PAGE_SIZE), Nothing)
    End Function

    ''' <summary>
    ''' The notes of a patient dated today by the database server's clock, in the order they were
    ''' written, appended to the collection passed in or to a new one.
    ''' </summary>
    Public Shared Function GetTodaysNotesByPatientID(ByVal id As Integer, _
                                                     Optional ByVal notes As EncounterNotes = Nothing, _
                                                     Optional ByVal nhdlr As IDBHandler = Nothing) As EncounterNotes
        Dim sql As String = SELECT_SQL & " and PATIENT_ENCOUNTER.PATIENT_E_DATE = current_date" & _
            " order by PATIENT_ENCOUNTER.PATIENT_E_CREATE_TIME, PATIENT_ENCOUNTER.PATIENT_E_ID"
        Dim params As New Hashtable
        params("@PATIENT_ID") = id
        Return runQuery(sql, params, notes, 0, nhdlr)
    End Function

    ''' <summary>
    ''' Stores a note: a new one is inserted (the server stamps a blank date and create time) and
    ''' gets its ID, dates and times read back; a changed one is updated. The measurements, once
    ''' loaded, are saved with it through PatientMeasureDBLayer.
    ''' </summary>
    Public Shared Sub Save(ByVal item As EncounterNote, Optional ByVal nhdlr As IDBHandler = Nothing)
        Dim lhdlr As IDBHandler = nhdlr
        If lhdlr Is Nothing Then lhdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
        Try
            Dim cmd As FbCommand = lhdlr.getCommand
            If item.IsNew Then
                cmd.CommandText = "insert into PATIENT_ENCOUNTER (PATIENT_ID, PATIENT_E_DATE, PATIENT_E_CREATE_TIME," & _
                    " PATIENT_E_STAFF_CODE, PATIENT_E_SUBJECT, PATIENT_E_NOTES, PATIENT_E_RTF_NOTES, PATIENT_E_XML," & _
                    " PATIENT_E_IS_SOAP, PATIENT_E_SUBJECTIVE, PATIENT_E_OBJECTIVE, PATIENT_E_PLAN) values (@PATIENT_ID," & _
                    " @E_DATE, @E_TIME, @STAFF, @SUBJECT, @NOTES, @RTF, @XML, @SOAP, @SUBJECTIVE, @OBJECTIVE, @PLAN)" & _
                    " returning PATIENT_E_ID, PATIENT_E_DATE, PATIENT_E_CREATE_TIME"
            ElseIf item.IsDirty Then
                cmd.CommandText = "update PATIENT_ENCOUNTER set PATIENT_ID = @PATIENT_ID, PATIENT_E_DATE = @E_DATE," & _
                    " PATIENT_E_CREATE_TIME = @E_TIME, PATIENT_E_STAFF_CODE = @STAFF, PATIENT_E_SUBJECT = @SUBJECT," & _
                    " PATIENT_E_NOTES = @NOTES, PATIENT_E_RTF_NOTES = @RTF, PATIENT_E_XML = @XML, PATIENT_E_IS_SOAP = @SOAP," & _
                    " PATIENT_E_SUBJECTIVE = @SUBJECTIVE, PATIENT_E_OBJECTIVE = @OBJECTIVE, PATIENT_E_PLAN = @PLAN" & _
                    " where PATIENT_E_ID = @ID"
                cmd.Parameters.Add("@ID", item.ID)
            End If
            If cmd.CommandText <> "" Then
                cmd.Parameters.Add("@PATIENT_ID", item.PatientID)
                cmd.Parameters.Add("@E_DATE", FbDbType.Date).Value = IIf(item.NotesDate = Nothing, DBNull.Value, item.NotesDate)
                cmd.Parameters.Add("@E_TIME", FbDbType.Time).Value = IIf(item.CreateTime = Nothing, DBNull.Value, item.CreateTime.TimeOfDay)
                cmd.Parameters.Add("@STAFF", FbDbType.VarChar).Value = item.StaffCode
                cmd.Parameters.Add("@SUBJECT", FbDbType.VarChar).Value = item.Subject
                cmd.Parameters.Add("@NOTES", FbDbType.Text).Value = item.Notes
                cmd.Parameters.Add("@RTF", FbDbType.Text).Value = item.RtfNote
                cmd.Parameters.Add("@XML", FbDbType.Text).Value = item.XML
                cmd.Parameters.Add("@SOAP", FbDbType.Char).Value = IIf(item.IsSoap, "1", "0")
                cmd.Parameters.Add("@SUBJECTIVE", FbDbType.Text).Value = item.Subjective
                cmd.Parameters.Add("@OBJECTIVE", FbDbType.Text).Value = item.Objective
                cmd.Parameters.Add("@PLAN", FbDbType.Text).Value = item.Plan
                If item.IsNew Then
                    Dim reader As IDataReader = cmd.ExecuteReader()
                    If reader.Read Then
                        item.ID = DBToInt(reader, ID_FIELD, False)
                        item.NotesDate = DBToDate(reader.Item("PATIENT_E_DATE"))
                        item.CreateTime = DBToTime(reader.Item("PATIENT_E_CREATE_TIME"))
                    End If
                    reader.Close()
                Else
                    cmd.ExecuteNonQuery()
                End If
            End If
            If item.MeasurementLoaded Then PatientMeasureDBLayer.Save(item.Measurements, item, lhdlr)
            item.clearDirty()
            item.clearNew()
            If nhdlr Is Nothing Then DBPoolHandlerFactory.GetInstance.freeDBHandler(lhdlr, False)
        Catch ex As Exception
            If nhdlr Is Nothing Then DBPoolHandlerFactory.GetInstance.freeDBHandler(lhdlr, True)
            Trace.WriteLineIf(TraceBS.Enabled, "Error saving EncounterNote method Save:" & ex.Message)
            Throw ex
        End Try
    End Sub
#End Region

End Class
