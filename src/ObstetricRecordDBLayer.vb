Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Data access for the antenatal visits of a pregnancy (OBSTETRIC_RECORD, OBSREC_* columns). Every
''' method runs on the handler of the pregnancy being saved or deleted, so a pregnancy and its
''' visits are written in one transaction.
''' </summary>
Public Class ObstetricRecordDBLayer

    ''' <summary>
    ''' Fills a visit from the current row; the row may be a join with patient_obstetric, as in
    ''' ObstetricDBLayer.getByPatientID. A loaded visit counts as stored and unchanged.
    ''' </summary>
    Public Shared Sub populateObsRecord(ByVal rec As ObstetricRecord, ByVal reader As IDataReader)
        rec.BeginEdit()
        rec.ID = DBFunction.DBToInt(reader, "OBSREC_ID", False)
        rec.ObsID = DBFunction.DBToInt(reader, "POBS_ID", False)
        rec.RecordDate = DBFunction.DBToDate(reader("OBSREC_RECDATE"))
        rec.Weight = DBFunction.DBToSng(reader, "OBSREC_WEIGHT", False)
        rec.BPSys = DBFunction.DBToInt(reader, "OBSREC_BPSYS", False)
        rec.BPDia = DBFunction.DBToInt(reader, "OBSREC_BPDIA", False)
        rec.Oedema = DBFunction.DBtoString(reader("OBSREC_OEDEMA"))
        rec.Size = DBFunction.DBToInt(reader, "OBSREC_SIZE", False)
        rec.SizeDays = DBFunction.DBToInt(reader, "OBSREC_SIZE_DAYS", False)
        rec.FH = DBFunction.DBtoString(reader("OBSREC_FH"))
        rec.FHH = DBFunction.DBtoString(reader("OBSREC_FHH"))
        rec.Presentation = DBFunction.DBtoString(reader("OBSREC_PRESENTATION"))
        rec.Urine = DBFunction.DBtoString(reader("OBSREC_URINE1"))
        rec.Comment = DBFunction.DBtoString(reader("OBSREC_COMMENT"))
        rec.clearDirty()
        rec.clearNew()
        rec.EndEdit()
    End Sub

    ''' <summary>
    ''' Inserts the new visits and updates the changed ones; unchanged ones are left alone. Each
    ''' visit takes the ID of the pregnancy it belongs to, which a new pregnancy only has once it
    ''' is inserted.
    ''' </summary>
    Public Shared Sub Save(ByVal recs As ObstetricRecords, ByVal hdlr As IDBHandler)
        Dim rec As ObstetricRecord
        For Each rec In recs
            Save(rec, hdlr)
        Next
        recs.clearDirty()
    End Sub

    Private Shared Sub Save(ByVal rec As ObstetricRecord, ByVal hdlr As IDBHandler)
        If Not rec.IsNew AndAlso Not rec.IsDirty Then Exit Sub
        If rec.Obstetric IsNot Nothing Then rec.ObsID = rec.Obstetric.ID

        Dim cmd As FbCommand = hdlr.getCommand
        If rec.IsNew Then
            cmd.CommandText = "insert into OBSTETRIC_RECORD (POBS_ID, OBSREC_RECDATE, OBSREC_WEIGHT, OBSREC_BPSYS, OBSREC_BPDIA," & _
                " OBSREC_OEDEMA, OBSREC_SIZE, OBSREC_SIZE_DAYS, OBSREC_FH, OBSREC_FHH, OBSREC_PRESENTATION, OBSREC_URINE1, OBSREC_COMMENT)" & _
                " values (@POBS_ID, @OBSREC_RECDATE, @OBSREC_WEIGHT, @OBSREC_BPSYS, @OBSREC_BPDIA, @OBSREC_OEDEMA, @OBSREC_SIZE," & _
                " @OBSREC_SIZE_DAYS, @OBSREC_FH, @OBSREC_FHH, @OBSREC_PRESENTATION, @OBSREC_URINE1, @OBSREC_COMMENT) returning OBSREC_ID"
        Else
            cmd.CommandText = "update OBSTETRIC_RECORD set POBS_ID = @POBS_ID, OBSREC_RECDATE = @OBSREC_RECDATE, OBSREC_WEIGHT = @OBSREC_WEIGHT," & _
                " OBSREC_BPSYS = @OBSREC_BPSYS, OBSREC_BPDIA = @OBSREC_BPDIA, OBSREC_OEDEMA = @OBSREC_OEDEMA, OBSREC_SIZE = @OBSREC_SIZE," & _
                " OBSREC_SIZE_DAYS = @OBSREC_SIZE_DAYS, OBSREC_FH = @OBSREC_FH, OBSREC_FHH = @OBSREC_FHH," & _
                " OBSREC_PRESENTATION = @OBSREC_PRESENTATION, OBSREC_URINE1 = @OBSREC_URINE1, OBSREC_COMMENT = @OBSREC_COMMENT" & _
                " where OBSREC_ID = @OBSREC_ID"
            cmd.Parameters.Add("@OBSREC_ID", rec.ID)
        End If
        cmd.Parameters.Add("@POBS_ID", rec.ObsID)
        cmd.Parameters.Add("@OBSREC_RECDATE", DateOrNull(rec.RecordDate))
        cmd.Parameters.Add("@OBSREC_WEIGHT", rec.Weight)
        cmd.Parameters.Add("@OBSREC_BPSYS", rec.BPSys)
        cmd.Parameters.Add("@OBSREC_BPDIA", rec.BPDia)
        cmd.Parameters.Add("@OBSREC_OEDEMA", StrOrNull(rec.Oedema))
        cmd.Parameters.Add("@OBSREC_SIZE", rec.Size)
        cmd.Parameters.Add("@OBSREC_SIZE_DAYS", rec.SizeDays)
        cmd.Parameters.Add("@OBSREC_FH", StrOrNull(rec.FH))
        cmd.Parameters.Add("@OBSREC_FHH", StrOrNull(rec.FHH))
        cmd.Parameters.Add("@OBSREC_PRESENTATION", StrOrNull(rec.Presentation))
        cmd.Parameters.Add("@OBSREC_URINE1", StrOrNull(rec.Urine))
        cmd.Parameters.Add("@OBSREC_COMMENT", StrOrNull(rec.Comment))

        If rec.IsNew Then
            rec.ID = CInt(cmd.ExecuteScalar())
        Else
            cmd.ExecuteNonQuery()
        End If
        ' Flags are cleared only after the statement ran, so a failed save is sent again.
        rec.clearDirty()
        rec.clearNew()
    End Sub

    ''' <summary>
    ''' Fills recs, emptied first, with the visit records of one pregnancy in date order.
    ''' </summary>
    Public Shared Sub GetByObsID(ByVal recs As ObstetricRecords, ByVal obsId As Integer)
        Dim hdlr As IDBHandler = DBPoolHandlerFactory.GetInstance.getNewHandler()
        recs.Clear()
        Try
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.CommandText = "select * from OBSTETRIC_RECORD where POBS_ID = @POBS_ID order by OBSREC_RECDATE, OBSREC_ID"
            cmd.Parameters.Add("@POBS_ID", obsId)
            Dim rdr As IDataReader = cmd.ExecuteReader()
            Do While rdr.Read()
                Dim rec As New ObstetricRecord()
                populateObsRecord(rec, rdr)
                recs.Add(rec)
            Loop
            rdr.Close()
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every visit of a pregnancy.
    ''' </summary>
    Public Shared Sub DeleteByObsID(ByVal obsId As Integer, ByVal hdlr As IDBHandler)
        Dim cmd As FbCommand = hdlr.getCommand
        cmd.CommandText = "delete from OBSTETRIC_RECORD where POBS_ID = @POBS_ID"
        cmd.Parameters.Add("@POBS_ID", obsId)
        cmd.ExecuteNonQuery()
    End Sub

    Private Shared Function StrOrNull(ByVal value As String) As Object
        If value Is Nothing Then Return DBNull.Value
        Return value
    End Function

    ''' <summary>
    ''' An unset date (Date.MinValue) is stored as null.
    ''' </summary>
    Private Shared Function DateOrNull(ByVal value As Date) As Object
        If value = Nothing OrElse value = Date.MaxValue Then Return DBNull.Value
        Return value
    End Function
End Class
