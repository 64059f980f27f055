' Loads and stores treatment plans in the TREATMENT_PLAN table of a Firebird database, and carries
' each plan's visits along through VisitDBLayer. Every public operation takes an optional handler.
' When none is given, it takes one from DBPoolHandlerFactory and frees it at the end, so one
' handler can be shared by passing it down, as SaveRecur and Delete do for their visit work. The
' read helpers build objects row by row through SetData. Save and SaveRecur choose the insert or
' the update procedure from the plan's RowState.
Imports GPC.Application.Common
Imports HWSCommon
Imports System.Data
Imports FirebirdSql.Data.FirebirdClient

Public Class TreatmentPlanDBLayer

    Const TABLE_NAME As String = "TREATMENT_PLAN"

    ''' <summary>
    ''' Runs sql and maps only the first row into a new TreatmentPlan. It returns Nothing when the
    ''' query yields no rows and ignores any further rows.
    ''' </summary>
    Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As TreatmentPlan

        ' localHdlr stays Nothing when the caller supplies hdlr, so a caller's handler is never
        ' the one handed to freeDBHandler; Nothing is passed instead.
        Dim localHdlr As IDBHandler = Nothing
        Dim ret As TreatmentPlan = Nothing

        If hdlr Is Nothing Then
            localHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = localHdlr
        End If

        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            If reader.Read Then
                ret = New TreatmentPlan()
                TreatmentPlanDBLayer.SetData(ret, reader)
            End If

            reader.Close()
            ' The second argument is False on this success path and True in the Catch path, which
            ' then rethrows the original exception unchanged.
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, False)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, True)
            Throw
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Works like GetCollection, but for each plan it also loads the visits through
    ''' VisitDBLayer.FillByTreatmentIDRecur while the reader is still open, which means one extra
    ''' load per plan row. No rows gives an empty list, not Nothing.
    ''' </summary>
    Private Shared Function GetCollectionRecur(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As HList(Of TreatmentPlan)

        Dim localHdlr As IDBHandler = Nothing
        Dim ret As New HList(Of TreatmentPlan)()
        Dim item As TreatmentPlan = Nothing

        If hdlr Is Nothing Then
            localHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = localHdlr
        End If

        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            While reader.Read
                item = New TreatmentPlan()
                TreatmentPlanDBLayer.SetData(item, reader)
                VisitDBLayer.FillByTreatmentIDRecur(item.ID, item.Visits, Nothing, False)
                ' Cleared after the visits are filled, so a freshly loaded plan starts with
                ' VisitsDirty False, the same state SaveRecur leaves after writing.
                item.VisitsDirty = False
                ret.Add(item)
            End While

            reader.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, False)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, True)
            Throw
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Maps every row but leaves each plan's Visits untouched.
    ''' </summary>
    Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As HList(Of TreatmentPlan)

        Dim localHdlr As IDBHandler = Nothing
        Dim ret As New HList(Of TreatmentPlan)()
        Dim item As TreatmentPlan = Nothing

        If hdlr Is Nothing Then
            localHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = localHdlr
        End If

        Try
            Dim reader As IDataReader = hdlr.executeQry(sql)
            While reader.Read
                item = New TreatmentPlan()
                TreatmentPlanDBLayer.SetData(item, reader)
                ret.Add(item)
            End While

            reader.Close()
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, False)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, True)
            Throw
        End Try

        Return ret

    End Function


    ''' <summary>
    ''' Returns Nothing when no plan has this TP_ID. Unlike GetByPatientID, it does not load the
    ''' plan's visits.
    ''' </summary>
    Public Shared Function GetByID(ByVal ID As Integer) As TreatmentPlan

        Dim sql As String = "select * from TREATMENT_PLAN where TP_ID = " & ID
        Return GetSingle(sql)

    End Function

    Public Shared Sub Save(ByVal item As TreatmentPlan, Optional ByVal hdlr As IDBHandler = Nothing)

        Dim cmd As IDbCommand
        Dim localHdlr As IDBHandler = Nothing
        ' Clean and Detached rows need no write. A Deleted row gets past these checks and builds
        ' the update command, but neither branch below executes it, so nothing is written.
        If item.RowState = ObjectState.Clean Then Return
        If item.RowState = ObjectState.Detached Then Return
        If hdlr Is Nothing Then
            localHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = localHdlr
        End If

        Try
            cmd = hdlr.getCommand()
            Dim sql as string
            ' Added rows call TREATMENT_PLAN_INS as a selectable result set so the generated key
            ' can be read back. Every other state builds the TREATMENT_PLAN_UPD call.
            If (item.RowState = ObjectState.Added) Then
                sql = "select * from TREATMENT_PLAN_INS (@TP_PATIENT_ID,@TP_NAME,@TP_CREATE_DATE,@TP_DELETED)"
            Else
                sql = "execute procedure TREATMENT_PLAN_UPD (@TP_ID,@TP_PATIENT_ID,@TP_NAME,@TP_CREATE_DATE,@TP_DELETED)"
            End If
            cmd.Parameters.Add(New FbParameter("@TP_ID", FBDBFunction.IntNullToDBParam(item.ID)))
            cmd.Parameters.Add(New FbParameter("@TP_PATIENT_ID", FBDBFunction.IntNullToDBParam(item.PatientID)))
            cmd.Parameters.Add(New FbParameter("@TP_NAME", FBDBFunction.StringToDBParam(item.Name, True)))
            cmd.Parameters.Add(New FbParameter("@TP_CREATE_DATE", FBDBFunction.DateNullToDBParam(item.CreateDate)))
            cmd.Parameters.Add(New FbParameter("@TP_DELETED", FBDBFunction.BoolToDBParam(item.Deleted)))
            cmd.CommandText = sql
            If (item.RowState = ObjectState.Added) Then
                Dim reader As IDataReader = hdlr.executeQry(cmd)
                Try
                    If reader.Read() Then
                        ' Column 0 of the first returned row is the new TP_ID. If no row comes
                        ' back, the insert counts as failed, and the exception reaches the outer
                        ' Catch after Finally closes the reader.
                        item.ID = reader(0)
                        item.AcceptChanges()
                    Else
                        Throw New Exception("Insert ID Not retrieved")
                    End If
                Finally
                    reader.Close()
                End Try
            ElseIf (item.RowState = ObjectState.Modified) Then
                hdlr.executeCmd(cmd)
            End If

            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, False)

         Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Writes the plan the same way Save does, then writes its visits on the same handler.
    ''' </summary>
    Public Shared Sub SaveRecur(ByVal item As TreatmentPlan,Optional ByVal hdlr As IDBHandler = Nothing)

        Dim cmd As IDbCommand
        Dim localHdlr As IDBHandler = Nothing
        ' A Clean or Detached plan returns here before its visits are looked at, whatever
        ' VisitsDirty holds.
        If item.RowState = ObjectState.Clean Then Return
        If item.RowState = ObjectState.Detached Then Return

	    If hdlr Is Nothing Then
	        localHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
	        hdlr = localHdlr
	    End If
        Dim insrted As Boolean = False
	    Try
	        cmd = hdlr.getCommand()
            Dim sql as string
            If (item.RowState = ObjectState.Added) Then
                sql = "select * from TREATMENT_PLAN_INS (@TP_PATIENT_ID,@TP_NAME,@TP_CREATE_DATE,@TP_DELETED)"
            Else
                sql = "execute procedure TREATMENT_PLAN_UPD (@TP_ID,@TP_PATIENT_ID,@TP_NAME,@TP_CREATE_DATE,@TP_DELETED)"
            End If
            cmd.Parameters.Add(New FbParameter("@TP_ID", FBDBFunction.IntNullToDBParam(item.ID)))
            cmd.Parameters.Add(New FbParameter("@TP_PATIENT_ID", FBDBFunction.IntNullToDBParam(item.PatientID)))
            cmd.Parameters.Add(New FbParameter("@TP_NAME", FBDBFunction.StringToDBParam(item.Name, True)))
            cmd.Parameters.Add(New FbParameter("@TP_CREATE_DATE", FBDBFunction.DateNullToDBParam(item.CreateDate)))
            cmd.Parameters.Add(New FbParameter("@TP_DELETED", FBDBFunction.BoolToDBParam(item.Deleted)))
            cmd.CommandText = sql
            If (item.RowState = ObjectState.Added) Then
                Dim reader As IDataReader = hdlr.executeQry(cmd)
                Try
                    If reader.Read() Then
                        insrted = True
                        item.ID = reader(0)
                        item.AcceptChanges()
                    Else
                        Throw New Exception("Insert ID Not retrieved")
                    End If
                Finally
                    reader.Close()
                End Try
            ElseIf (item.RowState = ObjectState.Modified) Then
                hdlr.executeCmd(cmd)
            End If

            ' A plan that already existed runs VisitDBLayer.DeletedForTreatment before its visits
            ' are written again; a plan inserted by this call skips that step.
            If insrted = False Then
                VisitDBLayer.DeletedForTreatment(item, hdlr)
            End If

            ' Runs after the plan write, so for a new plan item.ID already holds the inserted key;
            ' an insert returning 42 gives each kept visit TreatmentID 42. Visits in the Deleted
            ' or Detached state are not passed on.
            For Each visitItem As Visit In item.VisitsList
                If visitItem.RowState <> ObjectState.Deleted AndAlso visitItem.RowState <> ObjectState.Detached Then
                    visitItem.TreatmentID = item.ID
                    VisitDBLayer.SaveRecur(visitItem, hdlr)

                End If

            Next

            item.VisitsDirty = False

	        DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, False)

	     Catch ex As Exception
	        DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, True)
	        Throw
	    End Try
    End Sub

    ''' <summary>
    ''' Copies one reader row into item inside a BeginEdit/EndEdit pair. DBToNullInt takes the
    ''' reader and a column name, while the other converters take the raw column value.
    ''' </summary>
    Public Shared Sub SetData(ByVal item As TreatmentPlan, ByVal reader As IDataReader)

        item.BeginEdit()

        item.ID = FBDBFunction.DBToNullInt(reader, "TP_ID")
        item.PatientID = FBDBFunction.DBToNullInt(reader, "TP_PATIENT_ID")
        item.Name = FBDBFunction.DBtoString(reader.Item("TP_NAME"))
        item.CreateDate = FBDBFunction.DBToNullDate(reader.Item("TP_CREATE_DATE"))
        item.Deleted = FBDBFunction.DBToBool(reader.Item("TP_DELETED"))
        ' Called after every field is assigned, so it follows any state changes the setters make
        ' during loading.
        item.AcceptChanges()

        item.EndEdit()

    End Sub

    ''' <summary>
    ''' Returns every plan for the patient with its visits loaded, including rows whose TP_DELETED
    ''' is set. An unknown patient gives an empty list.
    ''' </summary>
    Public Shared Function GetByPatientID(ByVal ID As Integer) As HList(Of TreatmentPlan)

        Dim sql As String = "select * from TREATMENT_PLAN where TP_PATIENT_ID = " & ID
        Return GetCollectionRecur(sql)

    End Function

    ''' <summary>
    ''' Calls VisitDBLayer.DeletedForTreatment on the same handler before removing the plan row by
    ''' TP_ID. The tp object itself is not changed, so its RowState stays as it was.
    ''' </summary>
    Public Shared Sub Delete(ByVal tp As TreatmentPlan,Optional ByVal hdlr As IDBHandler = Nothing)

        Dim localHdlr As IDBHandler = Nothing
        If hdlr Is Nothing Then
            localHdlr = DBPoolHandlerFactory.GetInstance().getNewHandler()
            hdlr = localHdlr
        End If

        Try
            VisitDBLayer.DeletedForTreatment(tp, hdlr)
            hdlr.executeCmd(String.Concat("Delete from TREATMENT_PLAN where TP_ID = ", CStr(tp.ID)))
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, False)

        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance().freeDBHandler(localHdlr, True)
            Throw
        End Try

    End Sub

End Class
