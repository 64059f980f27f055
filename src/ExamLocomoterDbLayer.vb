' Reads and writes locomotor examination records of ENCOUNTER_LCM as ExamLocomotor objects. Each
' body region is held as a normal/abnormal value plus a notes string, and two SLR figures are held
' as integers. Lookups send a select to getSingle, which borrows a pooled handler and maps the
' first row through populateObject. Save builds a call to the insert or update procedure with the
' image bound as a binary parameter. After a successful call it marks the item saved and clean;
' any failure is traced and rethrown to the caller.
Imports HWSCommon

Public Class ExamLocomoterDbLayer
#Region " Private Constants "
    Private Const TABLE_NAME As String = "ENCOUNTER_LCM"
    Private Const INS_PROC As String = "ENCOUNTER_LCM_INSERT"
    Private Const UPD_PROC As String = "ENCOUNTER_LCM_UPDATE"
    Private Const ID_FIELD As String = "ENLCM_ID"
    Private Const ENC_ID As String = "PATIENT_E_ID"
#End Region

#Region " Private Populate Object "
    ''' <summary>
    ''' Assignments are made inside BeginEdit and EndEdit, and the flags are cleared afterwards so
    ''' the item starts out not new and not dirty. The two foot columns use the ENCLM prefix rather
    ''' than ENLCM, and those names must be kept exactly as written.
    ''' </summary>
    Private Shared Sub populateObject(ByVal item As ExamLocomotor, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = DBFunction.DBToInt(reader, ID_FIELD, False)
        item.EncounterID = DBFunction.DBToInt(reader, ENC_ID, False)
        item.PatientID = DBFunction.DBToInt(reader, "PATIENT_ID", False)

        item.Cervical = DBFunction.dbToNormalAbnormal(reader("ENLCM_CERVICAL").ToString())
        item.CervicalNotes = DBFunction.DBtoString(reader("ENLCM_CERVICAL_NOTES").ToString())
        item.Thoracic = DBFunction.dbToNormalAbnormal(reader("ENLCM_THORACIC").ToString())
        item.ThoracicNotes = DBFunction.DBtoString(reader("ENLCM_THORACIC_NOTES").ToString())
        item.Lumbar = DBFunction.dbToNormalAbnormal(reader("ENLCM_LUMBAR").ToString())
        item.LumbarNotes = DBFunction.DBtoString(reader("ENLCM_LUMBAR_NOTES").ToString())
        item.Shoulder = DBFunction.dbToNormalAbnormal(reader("ENLCM_SHOULDER").ToString())
        item.ShoulderNotes = DBFunction.DBtoString(reader("ENLCM_SHOULDER_NOTES").ToString())
        item.Elbow = DBFunction.dbToNormalAbnormal(reader("ENLCM_ELBOW").ToString())
        item.ElbowNotes = DBFunction.DBtoString(reader("ENLCM_ELBOW_NOTES").ToString())
        item.Wrist = DBFunction.dbToNormalAbnormal(reader("ENLCM_WRIST").ToString())
        item.WristNotes = DBFunction.DBtoString(reader("ENLCM_WRIST_NOTES").ToString())
        item.Hand = DBFunction.dbToNormalAbnormal(reader("ENLCM_HAND").ToString())
        item.HandNotes = DBFunction.DBtoString(reader("ENLCM_HAND_NOTES").ToString())
        item.Hip = DBFunction.dbToNormalAbnormal(reader("ENLCM_HIP").ToString())
        item.HipNotes = DBFunction.DBtoString(reader("ENLCM_HIP_NOTES").ToString())
        item.Knee = DBFunction.dbToNormalAbnormal(reader("ENLCM_KNEE").ToString())
        item.KneeNotes = DBFunction.DBtoString(reader("ENLCM_KNEE_NOTES").ToString())
        item.Ankle = DBFunction.dbToNormalAbnormal(reader("ENLCM_ANKLE").ToString())
        item.AnkleNotes = DBFunction.DBtoString(reader("ENLCM_ANKLE_NOTES").ToString())
        item.UpperOtherNotes = DBFunction.DBtoString(reader("ENLCM_UPPER_OTHER").ToString())
        item.LowerOtherNotes = DBFunction.DBtoString(reader("ENLCM_LOWER_OTHER").ToString())
        item.ROM = DBFunction.DBtoString(reader("ENLCM_ROM").ToString())
        item.Foot = DBFunction.dbToNormalAbnormal(reader("ENCLM_FOOT").ToString())
        item.FootNotes = DBFunction.DBtoString(reader("ENCLM_FOOT_NOTES").ToString())

        ' SLRRight and SLRLeft are the only examination values read as integers; Save writes them
        ' back with IntToDB.
        item.SLRRight = DBFunction.DBToInt(reader, "ENLCM_SLR_R", False)
        item.SLRLeft = DBFunction.DBToInt(reader, "ENLCM_SLR_L", False)

        ' The image column is read as bytes when it holds binary data, otherwise through its
        ' string form converted to bytes. Save writes those bytes back as a binary parameter.
        item.Annotation = ImgBytes(reader("ENLCM_IMG"))
        item.DBImg = DBFunction.DBtoString(reader("ENLCM_IMGNM").ToString())
        item.clearDirty()
        item.clearNew()
        item.EndEdit()
    End Sub
#End Region

#Region " Private Get Single And Collection "
    ''' <summary>
    ''' When the select returns nothing, Nothing is returned whether or not an object was passed in,
    ''' and a passed-in object is left untouched. Rows after the first are ignored.
    ''' </summary>
    Private Shared Function getSingle(ByVal str As String, Optional ByVal i As ExamLocomotor = Nothing) As ExamLocomotor
        Dim dbh As IDBHandler
        Dim item As ExamLocomotor
        Dim reader As IDataReader

        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbh.executeQry(str)
            If reader.Read Then
                If i Is Nothing Then
                    item = New ExamLocomotor
                Else
                    item = i
                End If
                populateObject(item, reader)
            End If
        Catch excp As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamLocomotor method getSingle:" & excp.Message)
            Throw excp
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
        End Try
        Return item
    End Function

    ''' <summary>
    ''' Produces a fresh ExamLocomotor for each row in reader order; an empty result gives an empty
    ''' collection.
    ''' </summary>
    Private Shared Function getCollection(ByVal str As String) As ExamLocomotors
        Dim dbh As IDBHandler
        Dim coll As New ExamLocomotors
        Dim item As ExamLocomotor
        Dim reader As IDataReader
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
            reader = dbh.executeQry(str)
            While reader.Read
                item = New ExamLocomotor
                populateObject(item, reader)
                coll.Add(item)
            End While
        Catch excp As Exception
            ' Traced only when ErrorHandler.TraceBS is enabled, then rethrown; Finally still
            ' returns the handler to the pool.
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error reader ExamLocomotor method getCollection:" & excp.Message)
            Throw excp
        Finally
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
        End Try
        Return coll
    End Function

#End Region

#Region " Public Shared Find "
    Public Shared Function GetByID(ByVal id As Integer) As ExamLocomotor
        Return getSingle("select * from ENCOUNTER_LCM where ENLCM_ID = " & id)
    End Function

    ''' <summary>
    ''' Populates the given object rather than returning one. If no record has this PATIENT_E_ID,
    ''' the object silently keeps whatever it held before.
    ''' </summary>
    Public Shared Sub GetByEncID(ByVal id As Integer, ByVal e As ExamLocomotor)
        getSingle("select * from ENCOUNTER_LCM where PATIENT_E_ID = " & id, e)
    End Sub
#End Region

#Region " Persit "
    Public Shared Sub Save(ByVal item As ExamLocomotor)
        Dim dbh As IDBHandler
        Dim blnInsert As Boolean = False
        Dim str As String
        Dim reader As IDataReader
        ' IsNew picks the path. A new item runs the insert procedure as a select so its returned
        ' row can supply the ID. An existing item runs the update procedure, whose first argument
        ' is the current ID.
        If item.IsNew Then
            str = "select * from ENCOUNTER_LCM_INSERT("
            blnInsert = True
        Else
            str = "execute procedure ENCOUNTER_LCM_UPDATE("
            str &= item.ID & ","
        End If

        ' Argument order must match the procedure's parameters: the two keys, ten region
        ' value/notes pairs, upper and lower other notes, ROM, then Foot and its notes. After
        ' those come SLRRight, SLRLeft, @IMG and the image name. That makes 31 arguments for the
        ' insert and 32 for the update.
        str &= DBFunction.IntToDB(item.EncounterID) & ","
        str &= DBFunction.IntToDB(item.PatientID) & ","

        str &= DBFunction.NormalAbnormaltoDB(item.Cervical) & ","
        str &= DBFunction.StringToDB(item.CervicalNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Thoracic) & ","
        str &= DBFunction.StringToDB(item.ThoracicNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Lumbar) & ","
        str &= DBFunction.StringToDB(item.LumbarNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Shoulder) & ","
        str &= DBFunction.StringToDB(item.ShoulderNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Elbow) & ","
        str &= DBFunction.StringToDB(item.ElbowNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Wrist) & ","
        str &= DBFunction.StringToDB(item.WristNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Hand) & ","
        str &= DBFunction.StringToDB(item.HandNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Hip) & ","
        str &= DBFunction.StringToDB(item.HipNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Knee) & ","
        str &= DBFunction.StringToDB(item.KneeNotes, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Ankle) & ","
        str &= DBFunction.StringToDB(item.AnkleNotes, False, True, True) & ","
        str &= DBFunction.StringToDB(item.UpperOtherNotes, False, True, True) & ","
        str &= DBFunction.StringToDB(item.LowerOtherNotes, False, True, True) & ","
        str &= DBFunction.StringToDB(item.ROM, False, True, True) & ","
        str &= DBFunction.NormalAbnormaltoDB(item.Foot) & ","
        str &= DBFunction.StringToDB(item.FootNotes, False, True, True) & ","
        str &= DBFunction.IntToDB(item.SLRRight) & ","

        str &= DBFunction.IntToDB(item.SLRLeft) & ","


        ' The placeholder keeps the image bytes out of the statement text; they are bound as the
        ' binary parameter below.
        str &= "@IMG,"
        str &= DBFunction.StringToDB(item.DBImg, False, True, True) & ","
        ' Only the separator left after the image name is trimmed, so an update of ID 7 ends as
        ' "…ENCOUNTER_LCM_UPDATE(7,…,@IMG,name)".
        str = str.TrimEnd(","c)
        str &= ")"

        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
            Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = CType(dbh.getCommand, FirebirdSql.Data.FirebirdClient.FbCommand)
            ' Clears parameters already on the handler's command, leaving @IMG as the only
            ' binding.
            cmd.Parameters.Clear()
            cmd.CommandText = str
            cmd.CommandType = CommandType.Text
            Dim p As New FirebirdSql.Data.FirebirdClient.FbParameter("@IMG", FirebirdSql.Data.FirebirdClient.FbDbType.Binary)
            p.Value = item.Annotation
            cmd.Parameters.Add(p)

            If blnInsert Then
                ' The insert procedure's first column of the first row becomes the item's ID;
                ' without a row the ID is left unchanged.
                reader = CType(dbh.executeQry(cmd), IDataReader)
                If reader.Read Then
                    item.ID = CInt(reader(0))
                End If
            Else
                ' Updates run only for dirty items; a clean existing item makes no database call
                ' but still has its flags cleared.
                If item.IsDirty Then
                    dbh.executeCmd(cmd)

                End If
            End If
            ' Reached only after the statement succeeded, so a failure leaves the flags set and a
            ' retry follows the same path.
            item.clearDirty()
            item.clearNew()

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, False)
        Catch excp As Exception
            ' Unlike the success path, the handler is released with the flag True before the error
            ' is traced and rethrown.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh, True)
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Error saving ExamLocomoter method save:" & excp.Message)
            Throw excp
        End Try
    End Sub
#End Region

End Class
