Imports FirebirdSql.Data.FirebirdClient
Imports GPC.Application.Common

''' <summary>
''' The vaccines of immunisation-register encounters (ACIR_EPISODE rows, ACIR_EP_ENCOUNTER_ID their
''' encounter), loaded into and stored from ACIREncounter.Episodes.
''' </summary>
Public Class ACIREpisodeDBLayer
    Private Const TABLE_NAME As String = "ACIR_EPISODE"

    ''' <summary>
    ''' Appends the rows of one parent to list (the parent's child list). A pooled handler is
    ''' taken only when the caller passes none, and only that one is freed here.
    ''' </summary>
    Public Shared Sub FillByEncounterID(ByVal id As Integer?, ByVal list As IList, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing, Optional ByVal GetSubItems As Boolean = False)
        Dim ip As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.Parameters.Clear()
            cmd.CommandText = "select * from " & TABLE_NAME & " where ACIR_EP_ENCOUNTER_ID = @ACIR_EP_ENCOUNTER_ID order by ACIR_EP_ID"
            cmd.Parameters.Add(New FbParameter("@ACIR_EP_ENCOUNTER_ID", FBDBFunction.IntNullToDBParam(id)))
            Dim reader As IDataReader = hdlr.executeQry(cmd)
            Do While reader.Read
                Dim item As New ACIREpisode
                SetData(item, reader)
                list.Add(item)
            Loop
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row by its RowState: Added is inserted and takes the key the insert returns,
    ''' Modified is updated, Deleted is removed; then the item is accepted. Unchanged rows are
    ''' left alone. Runs on the caller's handler when one is given.
    ''' </summary>
    Public Shared Sub Save(ByVal item As ACIREpisode, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)
        If item.RowState <> ObjectState.Added AndAlso item.RowState <> ObjectState.Modified AndAlso item.RowState <> ObjectState.Deleted Then
            Exit Sub
        End If
        Dim ip As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            ip = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ip
        End If
        Try
            Dim cmd As FbCommand = hdlr.getCommand
            cmd.Parameters.Clear()
            If item.RowState = ObjectState.Deleted Then
                If item.ID.HasValue Then
                    cmd.CommandText = "delete from " & TABLE_NAME & " where ACIR_EP_ID = @ACIR_EP_ID"
                    cmd.Parameters.Add(New FbParameter("@ACIR_EP_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                    hdlr.executeCmd(cmd)
                End If
            Else
                cmd.Parameters.Add(New FbParameter("@ACIR_EP_ENCOUNTER_ID", FBDBFunction.IntNullToDBParam(item.EncounterID)))
                cmd.Parameters.Add(New FbParameter("@ACIR_EP_VACCINE_CODE", FBDBFunction.StringToDBParam(item.VaccineCode, False)))
                cmd.Parameters.Add(New FbParameter("@ACIR_EP_VACCINE_DOSE", FBDBFunction.IntNullToDBParam(item.VaccineDose)))
                cmd.Parameters.Add(New FbParameter("@ACIR_EP_VACCINE_BATCH", FBDBFunction.StringToDBParam(item.VaccineBatch, False)))
                cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, False)))
                cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
                cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))
                If item.RowState = ObjectState.Added Then
                    cmd.CommandText = "insert into " & TABLE_NAME & " (ACIR_EP_ENCOUNTER_ID,ACIR_EP_VACCINE_CODE,ACIR_EP_VACCINE_DOSE,ACIR_EP_VACCINE_BATCH,LASTUPDATEDBYCODE,CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP) values (@ACIR_EP_ENCOUNTER_ID,@ACIR_EP_VACCINE_CODE,@ACIR_EP_VACCINE_DOSE,@ACIR_EP_VACCINE_BATCH,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP) returning ACIR_EP_ID"
                    Dim reader As IDataReader = hdlr.executeQry(cmd)
                    If reader.Read Then
                        item.ID = CInt(reader.Item(0))
                    Else
                        reader.Close()
                        Throw New Exception("Insert ID Not retrieved")
                    End If
                    reader.Close()
                Else
                    cmd.CommandText = "update " & TABLE_NAME & " set ACIR_EP_ENCOUNTER_ID = @ACIR_EP_ENCOUNTER_ID,ACIR_EP_VACCINE_CODE = @ACIR_EP_VACCINE_CODE,ACIR_EP_VACCINE_DOSE = @ACIR_EP_VACCINE_DOSE,ACIR_EP_VACCINE_BATCH = @ACIR_EP_VACCINE_BATCH,LASTUPDATEDBYCODE = @LASTUPDATEDBYCODE,CREATEDTIMESTAMP = @CREATEDTIMESTAMP,LASTUPDATEDTIMESTAMP = @LASTUPDATEDTIMESTAMP where ACIR_EP_ID = @ACIR_EP_ID"
                    cmd.Parameters.Add(New FbParameter("@ACIR_EP_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                    hdlr.executeCmd(cmd)
                End If
            End If
            item.AcceptChanges()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ip, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies one reader row into item and accepts it, so the loaded values are not pending
    ''' changes. Every column named here must be in the select.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As ACIREpisode, ByVal reader As IDataReader)
        item.BeginEdit()
        item.ID = FBDBFunction.DBToNullInt(reader, "ACIR_EP_ID")
        item.EncounterID = FBDBFunction.DBToNullInt(reader, "ACIR_EP_ENCOUNTER_ID")
        item.VaccineCode = FBDBFunction.DBtoString(reader("ACIR_EP_VACCINE_CODE"))
        item.VaccineDose = FBDBFunction.DBToNullInt(reader, "ACIR_EP_VACCINE_DOSE")
        item.VaccineBatch = FBDBFunction.DBtoString(reader("ACIR_EP_VACCINE_BATCH"))
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LASTUPDATEDTIMESTAMP"))
        item.AcceptChanges()
        item.EndEdit()
    End Sub

    ''' <summary>
    ''' Removes every stored row of the parent, on the caller's handler; the parent's save then
    ''' writes its current children again.
    ''' </summary>
    Public Shared Sub DeletedForEncounter(ByVal parent As Integer?, ByVal hdlr As HWSCommon.IDBHandler)
        Dim cmd As FbCommand = hdlr.getCommand
        cmd.Parameters.Clear()
        cmd.CommandText = "delete from " & TABLE_NAME & " where ACIR_EP_ENCOUNTER_ID = @ACIR_EP_ENCOUNTER_ID"
        cmd.Parameters.Add(New FbParameter("@ACIR_EP_ENCOUNTER_ID", FBDBFunction.IntNullToDBParam(parent)))
        hdlr.executeCmd(cmd)
    End Sub

End Class
