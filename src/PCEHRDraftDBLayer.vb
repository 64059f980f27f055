''' <summary>
''' Loads and saves PCEHRDraft objects in the PCEHR_DRAFT table of a Firebird database through a
''' pooled HWSCommon.IDBHandler. Each method that accepts a handler uses the one the caller passes,
''' so several calls can share one connection; otherwise it takes its own from the pool and hands it
''' back on success or failure. Reads build SQL text and map each row with SetData, which leaves the
''' object UnChanged. Save picks an insert procedure or an update procedure from the object's
''' RowState and writes the fields through Firebird parameters.
''' </summary>
Public Class PCEHRDraftDBLayer


    Private Const TABLE_NAME As String = "PCEHR_DRAFT"

    Public Shared Sub Delete(ByVal id As Integer, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)

        ' ObrovikDbCon is assigned only when this method takes its own handler; a caller-supplied
        ' hdlr is never stored in it. freeDBHandler gets False after success and True after an
        ' exception, which is then rethrown unchanged.
        Dim ObrovikDbCon As HWSCommon.IDBHandler = Nothing
        Dim itm As PCEHRDraft = Nothing
        If hdlr Is Nothing Then
            ObrovikDbCon = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ObrovikDbCon
        End If
        Try
            Dim sql As String = "delete from PCEHR_DRAFT where PCD_ID = " & (id)
            hdlr.executeCmd(sql)
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ObrovikDbCon, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ObrovikDbCon, True)
            Throw
        End Try

    End Sub
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) As PCEHRDraft

        Dim ObrovikDbCon As HWSCommon.IDBHandler = Nothing
        Dim itm As PCEHRDraft = Nothing
        If hdlr Is Nothing Then
            ObrovikDbCon = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ObrovikDbCon
        End If
        Try
            Dim reader As System.Data.IDataReader = hdlr.executeQry(sql)
            ' Only the first row is mapped; with no rows the function returns Nothing.
            If reader.Read Then
                itm = New PCEHRDraft
                SetData(itm, reader)
            End If
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ObrovikDbCon, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ObrovikDbCon, True)
            Throw
        End Try
        Return itm

    End Function

    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing) _
                As GPC.Application.Common.HList(Of PCEHRDraft)

        Dim ObrovikDbCon As HWSCommon.IDBHandler = Nothing
        ' Returned as an empty list, not Nothing, when the query yields no rows.
        Dim GotItmColn As New GPC.Application.Common.HList(Of PCEHRDraft)
        Dim itm As PCEHRDraft = Nothing

        If hdlr Is Nothing Then
            ObrovikDbCon = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ObrovikDbCon
        End If
        Try
            Dim reader As System.Data.IDataReader = hdlr.executeQry(sql)
            While reader.Read
                itm = New PCEHRDraft
                SetData(itm, reader)
                GotItmColn.Add(itm)
            End While
            reader.Close()
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ObrovikDbCon, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ObrovikDbCon, True)
            Throw
        End Try
        Return GotItmColn

    End Function

    Public Shared Function GetByID(ByVal ID As Integer) As PCEHRDraft

        ' Selects only draft columns, so SetData finds no STAFF_FNAME column and the staff name
        ' fields stay unset on the result.
        Dim sql As String = "select * from PCEHR_DRAFT where PCD_ID = " & (ID)
        Return GetSingle(sql)

    End Function

    Public Shared Function GetAllDraftByPatient(ByVal ID As Integer, ByVal type As GPC.Interfaces.EPCEHRDocType) As GPC.Application.Common.HList(Of PCEHRDraft)

        ' Joins STAFF in the WHERE clause, so a draft whose staff ID has no STAFF row is not
        ' returned; type is appended as the enum's underlying number.
        Dim sql As String = "select PCEHR_DRAFT.*, STAFF_FNAME,STAFF_LNAME,STAFF_CODE from PCEHR_DRAFT, STAFF where PCEHR_DRAFT.PCD_STAFF_ID = STAFF.STAFF_ID and PCD_PATIENT_ID = " & (ID) & " and PCD_DOC_TYPE = " & type
        Return GetCollection(sql)

    End Function

    Public Shared Sub Save(ByVal item As PCEHRDraft, Optional ByVal hdlr As HWSCommon.IDBHandler = Nothing)

        ' UnChanged and UnKnown rows need no write; a Deleted row passes these checks but matches
        ' neither branch below, so no statement runs for it.
        If item.RowState = GPC.Application.Common.ObjectState.UnChanged Then Return
        If item.RowState = GPC.Application.Common.ObjectState.UnKnown Then Return
        Dim ObrovikDbCon As HWSCommon.IDBHandler = Nothing
        If hdlr Is Nothing Then
            ObrovikDbCon = HWSCommon.DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = ObrovikDbCon
        End If
        Try
            Dim objCmd As System.Data.IDbCommand = hdlr.getCommand
            Dim sql As String
            If item.RowState = GPC.Application.Common.ObjectState.Added Then
                ' The insert is a selectable procedure whose first result column is read back as
                ' the new key.
                sql = "select * from PCEHR_DRAFT_INS (@PCD_PATIENT_ID,@PCD_STAFF_ID,@PCD_APPOINTMENT_ID,@PCD_CREATE_DATE,@PCD_CREATE_TIME,@PCD_DOC_TYPE,@PCD_DATA_SET)"
            Else
                sql = "execute procedure PCEHR_DRAFT_UPD (@PCD_ID,@PCD_PATIENT_ID,@PCD_STAFF_ID,@PCD_APPOINTMENT_ID,@PCD_CREATE_DATE,@PCD_CREATE_TIME,@PCD_DOC_TYPE,@PCD_DATA_SET)"
            End If
            ' @PCD_ID is bound for both statements, and the FBDBFunction helpers turn the Nullable
            ' properties into parameter values.
            objCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCD_ID", FBDBFunction.IntNullToDBParam(item.ID)))
            objCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCD_PATIENT_ID", FBDBFunction.IntNullToDBParam(item.PatientID)))
            objCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCD_STAFF_ID", FBDBFunction.IntNullToDBParam(item.StaffID)))
            objCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCD_APPOINTMENT_ID", FBDBFunction.IntNullToDBParam(item.AppointmentID)))
            objCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCD_CREATE_DATE", FBDBFunction.DateNullToDBParam(item.CreateDate)))
            objCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCD_CREATE_TIME", FBDBFunction.TimeNullToDBParam(item.CreateTime)))
            ' The enum is stored as its integer value, mirroring the cast back in SetData.
            objCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCD_DOC_TYPE", FBDBFunction.IntNullToDBParam(CType(item.DocType, Integer))))
            objCmd.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@PCD_DATA_SET", FBDBFunction.BlobToDBParam(item.DataSet)))
            objCmd.CommandText = sql
            If item.RowState = GPC.Application.Common.ObjectState.Added Then
                Dim reader As System.Data.IDataReader = hdlr.executeQry(objCmd)
                If reader.Read Then
                    ' Setting ID goes through the setter, but RowUpdated leaves Added unchanged;
                    ' AcceptChanges then marks the row UnChanged so a repeat Save does nothing.
                    item.ID = CInt(reader(0))
                    item.AcceptChanges()
                Else
                    Throw New Exception("Insert ID Not retrieved")
                End If
            ElseIf item.RowState = GPC.Application.Common.ObjectState.Modified Then
                ' An update leaves RowState as Modified, so a second Save runs the update again
                ' unless AcceptChanges is called.
                hdlr.executeCmd(objCmd)
            End If
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ObrovikDbCon, False)
        Catch ex As Exception
            HWSCommon.DBPoolHandlerFactory.GetInstance().freeDBHandler(ObrovikDbCon, True)
            Throw
        End Try

    End Sub
    Public Shared Sub SetData(ByVal item As PCEHRDraft, ByVal reader As System.Data.IDataReader)

        ' Wrapping the assignments in BeginEdit and EndEdit, with AcceptChanges before EndEdit,
        ' leaves the loaded object UnChanged and no longer flagged as new. A later CancelEdit
        ' therefore restores values instead of raising RemoveMe.
        item.BeginEdit()
        item.ID = FBDBFunction.DBToNullInt(reader, "PCD_ID")
        item.PatientID = FBDBFunction.DBToNullInt(reader, "PCD_PATIENT_ID")
        item.StaffID = FBDBFunction.DBToNullInt(reader, "PCD_STAFF_ID")
        item.AppointmentID = FBDBFunction.DBToNullInt(reader, "PCD_APPOINTMENT_ID")
        item.CreateDate = FBDBFunction.DBToNullDate(reader("PCD_CREATE_DATE"))
        item.CreateTime = FBDBFunction.DBToNullTime(reader("PCD_CREATE_TIME"))
        item.DocType = CType(FBDBFunction.DBToInt(reader, "PCD_DOC_TYPE"), GPC.Interfaces.EPCEHRDocType)
        item.DataSet = FBDBFunction.DBtoString(reader("PCD_DATA_SET"))
        ' The staff columns exist only in the joined query from GetAllDraftByPatient.
        If ColumnExists(reader, "STAFF_FNAME") Then
            item.StaffFName = FBDBFunction.DBtoString(reader("STAFF_FNAME"))
            item.StaffLName = FBDBFunction.DBtoString(reader("STAFF_LNAME"))
            item.StaffCode = FBDBFunction.DBtoString(reader("STAFF_CODE"))
        End If
        item.AcceptChanges()
        item.EndEdit()

    End Sub

    Public Shared Function ColumnExists(ByVal reader As System.Data.IDataReader, ByVal columnName As String) As Boolean
        ' Linear scan of the reader's column names using =; a reader with no fields returns False.
        For i As Integer = 0 To reader.FieldCount - 1
            If reader.GetName(i) = columnName Then Return True
        Next
        Return False
    End Function

End Class
