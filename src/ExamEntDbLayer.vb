' Maps rows of the ENCOUNTER_ENT table to ExamEnt objects and writes them back through stored
' procedures on Firebird. GetByID and GetByEncID build a select and hand it to getSingle, which,
' like getCollection, takes a handler from the pool, runs the query, passes rows to populateObject
' and returns the handler in Finally. Save builds one procedure call whose arguments follow the
' same field order that populateObject reads, with the image bound as a binary parameter. After a
' load or a successful save, the dirty and new flags are cleared so the object counts as matching
' the database.
Imports HWSCommon
Imports HWSCommon.ErrorHandler
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Data
Imports FirebirdSql.Data.FirebirdClient

Public Class ExamEntDbLayer
    ''' <summary>
    ''' Table, procedure and key column names used by the queries below; ENC_ID is the column that
    ''' links a row to an encounter.
    ''' </summary>
    Private Const TABLE_NAME As String = "ENCOUNTER_ENT"
    Private Const INS_PROC As String = "ENCOUNTER_ENT_INSERT"
    Private Const UPD_PROC As String = "ENCOUNTER_ENT_UPDATE"
    Private Const ID_FIELD As String = "ENENT_ID"
    Private Const ENC_ID As String = "PATIENT_E_ID"


    ''' <summary>
    ''' Fills an existing ExamEnt from the reader's current row, inside BeginEdit and EndEdit. Coded
    ''' columns go through their DBFunction converter and note columns through DBtoString, so every
    ''' column here must be in the select result or the Item lookup fails.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As ExamEnt, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)
        item.HearingL = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_L_HEARING").ToString())
        item.HearingLNotes = DBFunction.DBtoString(reader.Item("ENENT_L_HEARING_NOTES").ToString())
        item.HearingR = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_R_HEARING").ToString())
        item.HearingRNotes = DBFunction.DBtoString(reader.Item("ENENT_R_HEARING_NOTES").ToString())
        item.RinneL = DBFunction.dbToRinne(reader.Item("ENENT_L_RINNE").ToString())
        item.RinneLNotes = DBFunction.DBtoString(reader.Item("ENENT_L_RINNE_NOTES").ToString())
        item.RinneR = DBFunction.dbToRinne(reader.Item("ENENT_R_RINNE").ToString())
        item.RinneRNotes = DBFunction.DBtoString(reader.Item("ENENT_R_RINNE_NOTES").ToString())
        item.ThymphanicL = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_L_TYMPHANIC").ToString())
        item.TymphanicLNotes = DBFunction.DBtoString(reader.Item("ENENT_L_TYMPH_NOTES").ToString())
        item.TymphanicR = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_R_TYMPHANIC").ToString())
        item.TymphanicRNotes = DBFunction.DBtoString(reader.Item("ENENT_R_TYMPH_NOTES").ToString())
        item.ExtAuditoryL = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_L_EXTAUDIT").ToString())
        item.ExtAuditoryLNotes = DBFunction.DBtoString(reader.Item("ENENT_L_EXTAUDIT_NOTES").ToString())
        item.ExtAuditoryR = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_R_EXTAUDIT").ToString())
        item.ExtAuditoryRNotes = DBFunction.DBtoString(reader.Item("ENENT_R_EXTAUDIT_NOTES").ToString())
        item.Webber = DBFunction.dbToWebbers(reader.Item("ENENT_WEBBER").ToString())
        item.WebberNotes = DBFunction.DBtoString(reader.Item("ENENT_WEBBER_NOTES").ToString())
        item.Mouth = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_MOUTH").ToString())
        item.MouthNotes = DBFunction.DBtoString(reader.Item("ENENT_MOUTH_NOTES").ToString())
        item.Neck = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_NECK").ToString())
        item.NeckNotes = DBFunction.DBtoString(reader.Item("ENENT_NECK_NOTES").ToString())
        item.ThroatOther = DBFunction.DBtoString(reader.Item("ENENT_THROAT_OTHER").ToString())
        item.Septum = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_SEPTUM").ToString())
        item.SeptumNotes = DBFunction.DBtoString(reader.Item("ENENT_SEPTUM_NOTES").ToString())
        item.NasalPassage = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_NASAL_PASG").ToString())
        item.NasalPassageNotes = DBFunction.DBtoString(reader.Item("ENENT_NASAL_PASG_NOTES").ToString())
        item.NoseOtherNotes = DBFunction.DBtoString(reader.Item("ENENT_NOSE_OTHER").ToString())
        item.PinnaeL = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_L_PINNAE").ToString())
        item.PinnaeLNotes = DBFunction.DBtoString(reader.Item("ENENT_L_PINNAE_NOTES").ToString())
        item.PinnaeR = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_R_PINNAE").ToString())
        item.PinnaeRNotes = DBFunction.DBtoString(reader.Item("ENENT_R_PINNAE_NOTES").ToString())
        item.Larynx = DBFunction.dbToNormalAbnormal(reader.Item("ENENT_LARYNX").ToString())
        item.LarynxNotes = DBFunction.DBtoString(reader.Item("ENENT_LARYNX_NOTES").ToString())
        ' The image column is read as bytes when it holds binary data, otherwise through its string
        ' form turned back into bytes with the shared encoder, so those bytes depend on that encoder.
        item.Annotation = ImgBytes(reader.Item("ENENT_IMG"))
        ' The image name column is stored separately from the image bytes above and is written
        ' back as the last Save argument.
        item.DBImg = DBFunction.DBtoString(reader.Item("ENENT_IMGNM").ToString())
        ' Cleared after all the assignments so any dirty state they set does not survive, and so
        ' Save treats a loaded object as an update.
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Uses only the first row; any later rows are ignored. When i is given, that object is filled
    ''' in place and returned, otherwise a new one is made. If the query returns no row, item is
    ''' never assigned, so Nothing is returned even when i was passed.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ExamEnt = Nothing) As ExamEnt
        Dim db As IDBHandler
        Dim item As ExamEnt
        Try
            db = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader = db.executeQry(str)
            If reader.Read Then
                If i Is Nothing Then
                    item = New ExamEnt
                Else
                    item = i
                End If
                populateObject(item, reader)
            End If
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLineIf(TraceBS.Enabled, "Error reader ExamEnt method getSingle:" & ex.Message)
            ' Rethrown after tracing, so callers still see the failure; the Finally block returns
            ' the handler either way.
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(db, False)
        End Try
        Return item
    End Function

    ''' <summary>
    ''' Makes a new ExamEnt for each row, in reader order; a query with no rows gives an empty
    ''' collection rather than Nothing.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As ExamEnts
        Dim db As IDBHandler
        Dim coll As New ExamEnts
        Try
            db = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim reader As IDataReader = db.executeQry(str)
            Dim c As ExamEnt
            While reader.Read()
                c = New ExamEnt
                populateObject(c, reader)
                coll.Add(c)
            End While
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLineIf(TraceBS.Enabled, "Error reader ExamEnt method getCollection:" & ex.Message)
            Throw ex
        Finally
            DBPoolHandlerFactory.GetInstance().freeDBHandler(db, False)
        End Try
        Return coll
    End Function

    ''' <summary>
    ''' Key lookup that returns Nothing when no row has that ID.
    ''' </summary>
    Public Shared Function GetByID(ByVal id As Int32) As ExamEnt
        Return getSingle("select * from " & TABLE_NAME & " where " & ID_FIELD & " = " & id)
    End Function

    ''' <summary>
    ''' Fills the caller's e from the first row with the matching encounter ID and discards the
    ''' returned value, so when nothing matches, e keeps the values it already had.
    ''' </summary>
    Public Shared Sub GetByEncID(ByVal id As Int32, ByVal e As ExamEnt)
        getSingle("select * from " & TABLE_NAME & " where " & ENC_ID & " = " & id, e)
    End Sub

    Public Shared Sub Save(ByVal item As ExamEnt)
        Dim db As IDBHandler
        Dim setID As Boolean = False
        Dim reader As IDataReader
        Dim save As String
        ' The insert is run as a select so the row the procedure returns can be read for the new
        ' ID.
        If item.IsNew Then
            save = "select * from " & INS_PROC & "("
            setID = True
        Else
            save = "execute procedure " & UPD_PROC & "(" & item.ID & ","
        End If
        ' Each DBFunction call turns a value into SQL literal text; every appended piece ends with
        ' a comma, and the trailing one is removed after the loop.
        save &= DBFunction.IntToDB(item.EncounterID) & ","
        save &= DBFunction.IntToDB(item.PatientID) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.HearingL) & ","
        save &= DBFunction.StringToDB(item.HearingLNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.HearingR) & ","
        save &= DBFunction.StringToDB(item.HearingRNotes, False, True, True) & ","
        save &= DBFunction.RinnaetoDB(item.RinneL) & ","
        save &= DBFunction.StringToDB(item.RinneLNotes, False, True, True) & ","
        save &= DBFunction.RinnaetoDB(item.RinneR) & ","
        save &= DBFunction.StringToDB(item.RinneRNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.ThymphanicL) & ","
        save &= DBFunction.StringToDB(item.TymphanicLNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.TymphanicR) & ","
        save &= DBFunction.StringToDB(item.TymphanicRNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.ExtAuditoryL) & ","
        save &= DBFunction.StringToDB(item.ExtAuditoryLNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.ExtAuditoryR) & ","
        save &= DBFunction.StringToDB(item.ExtAuditoryRNotes, False, True, True) & ","
        save &= DBFunction.WebberstoDB(item.Webber) & ","
        save &= DBFunction.StringToDB(item.WebberNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.Mouth) & ","
        save &= DBFunction.StringToDB(item.MouthNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.Neck) & ","
        save &= DBFunction.StringToDB(item.NeckNotes, False, True, True) & ","
        save &= DBFunction.StringToDB(item.ThroatOther, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.Septum) & ","
        save &= DBFunction.StringToDB(item.SeptumNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.NasalPassage) & ","
        save &= DBFunction.StringToDB(item.NasalPassageNotes, False, True, True) & ","
        save &= DBFunction.StringToDB(item.NoseOtherNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.PinnaeL) & ","
        save &= DBFunction.StringToDB(item.PinnaeLNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.PinnaeR) & ","
        save &= DBFunction.StringToDB(item.PinnaeRNotes, False, True, True) & ","
        save &= DBFunction.NormalAbnormaltoDB(item.Larynx) & ","
        save &= DBFunction.StringToDB(item.LarynxNotes, False, True, True) & ","
        ' The image is not inlined as text: this placeholder is bound below to a binary parameter,
        ' so the bytes pass unchanged.
        save &= "@IMG,"
        save &= DBFunction.StringToDB(item.DBImg, False, True, True) & ","
        ' Strips the comma after the last argument before the closing parenthesis is added.
        save = save.TrimEnd(","c)
        save &= ")"
        Try
            db = DBPoolHandlerFactory.GetInstance().getNewHandler()
            Dim cmd As FbCommand = db.getCommand()
            ' Cleared first so @IMG is the only parameter bound to this command.
            cmd.Parameters.Clear()
            cmd.CommandText = save
            cmd.CommandType = CommandType.Text
            Dim param As FirebirdSql.Data.FirebirdClient.FbParameter = New FirebirdSql.Data.FirebirdClient.FbParameter("@IMG", FirebirdSql.Data.FirebirdClient.FbDbType.Binary)
            param.Value = item.Annotation
            cmd.Parameters.Add(param)
            ' New items always run the procedure; the first column of the first returned row
            ' becomes the ID, and if no row comes back the ID is left unchanged.
            If setID Then
                reader = db.executeQry(cmd)
                If reader.Read() Then
                    item.ID = CInt(reader(0))
                End If
            Else
                ' Existing items run the update only when dirty, so saving an unchanged item sends
                ' nothing but still clears the flags and frees the handler.
                If item.IsDirty Then
                    db.executeCmd(cmd)
                End If
            End If
            ' Reached only after the command succeeds; on an exception these are skipped, so the
            ' item stays new or dirty and a later Save tries again.
            item.clearDirty()
            item.clearNew()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(db, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(db, True)
            System.Diagnostics.Trace.WriteLineIf(TraceBS.Enabled, "Error saving ExamENT method save:" & ex.Message)
            Throw ex
        End Try
    End Sub

End Class
