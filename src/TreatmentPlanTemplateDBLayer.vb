' Loads and stores treatment plan templates in the TREATMENT_PLAN_TEMPLATE table through pooled
' database handlers. On reads, a SQL string goes to GetSingle, GetCollection or
' GetCollectionRecur, and SetData copies each row into a new object and leaves it accepted; the
' Recur variant also fills each template's visits through VisitTemplateDBLayer. On writes, Save
' picks an insert or update procedure from RowState, and SaveRecur does the same, then hands the
' visits to VisitTemplateDBLayer on the same handler. Every method takes a pooled handler into h
' only when none is supplied, and passes h to freeDBHandler with False on success and True before
' rethrowing.
Option Strict Off
Option Explicit On

Imports HWSCommon
Imports GPC.Application.Common
Public Class TreatmentPlanTemplateDBLayer
	Private Const TABLE_NAME As String = "TREATMENT_PLAN_TEMPLATE"
	''' <summary>
	''' Returns Nothing when the query yields no row; when it yields several, only the first is
	''' read.
	''' </summary>
	Private Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As TreatmentPlanTemplate
		Dim h As IDBHandler = Nothing
		Dim item As TreatmentPlanTemplate = Nothing
		If hdlr Is Nothing Then
			h = DBPoolHandlerFactory.GetInstance().getNewHandler()
			hdlr = h
		End If
		Try
			Dim reader As IDataReader = hdlr.executeQry(sql)
			If (reader.Read()) Then
				item = New TreatmentPlanTemplate
				SetData(item, reader)
			End If
			reader.Close()
			' Only h is handed back; it is still Nothing when the caller supplied hdlr, so a
			' caller's handler is never passed to freeDBHandler here.
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, True)
			Throw
		End Try
		Return item
	End Function

	''' <summary>
	''' Same loop as GetCollection, but each template's visits are also filled while the outer
	''' reader is still open. That fill is given Nothing rather than hdlr as its handler.
	''' </summary>
	Private Shared Function GetCollectionRecur(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As HList(Of TreatmentPlanTemplate)
		Dim h As IDBHandler = Nothing
		Dim cln As New HList(Of TreatmentPlanTemplate)
		Dim item As TreatmentPlanTemplate = Nothing
		If hdlr Is Nothing Then
			h = DBPoolHandlerFactory.GetInstance().getNewHandler()
			hdlr = h
		End If
		Try
			Dim reader As IDataReader = hdlr.executeQry(sql)
			While (reader.Read())
				item = New TreatmentPlanTemplate
				SetData(item, reader)
				'GetVisits
				VisitTemplateDBLayer.FillByTreatmentIDRecur(item.ID, item.Visits, Nothing, False)
				' Resets the flag after the fill so a freshly loaded visit list reads as
				' unchanged.
				item.VisitsDirty = False
				cln.Add(item)
			End While
			reader.Close()
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, True)
			Throw
		End Try
		Return cln
	End Function

	Private Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As HList(Of TreatmentPlanTemplate)
		Dim h As IDBHandler = Nothing
		Dim cln As New HList(Of TreatmentPlanTemplate)
		Dim item As TreatmentPlanTemplate = Nothing
		If hdlr Is Nothing Then
			h = DBPoolHandlerFactory.GetInstance().getNewHandler()
			hdlr = h
		End If
		Try
			Dim reader As IDataReader = hdlr.executeQry(sql)
			While (reader.Read())
				item = New TreatmentPlanTemplate
				SetData(item, reader)
				cln.Add(item)
			End While
			reader.Close()
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, True)
			Throw
		End Try
		Return cln
	End Function
	Public Shared Function GetByID(ByVal ID As Integer) As TreatmentPlanTemplate
		Dim sql As String
		' ID is an Integer, so the concatenated text is only digits, e.g. 42 gives "... where
		' TPT_ID = 42".
		sql = "select * from TREATMENT_PLAN_TEMPLATE where TPT_ID = " & ID
		Return GetSingle(sql)
	End Function
	''' <summary>
	''' A Clean or Detached item returns before a handler is taken. An Added item is inserted and
	''' gets its new ID, and a Modified item is updated. Any other state, such as Deleted, builds
	''' the command but executes nothing.
	''' </summary>
	Public Shared Sub Save(ByVal item As TreatmentPlanTemplate, Optional ByVal hdlr As IDBHandler = Nothing)
		If item.RowState = ObjectState.Clean Then Exit Sub
		If item.RowState = ObjectState.Detached Then Exit Sub
		Dim h As IDBHandler = Nothing
		If hdlr Is Nothing Then
			h = DBPoolHandlerFactory.GetInstance().getNewHandler()
			hdlr = h
		End If
		Try
			Dim comm As System.Data.IDbCommand = hdlr.getCommand()

			Dim sql As String
			If (item.RowState() = ObjectState.Added) Then
				sql = "select * from TREATMENT_PLAN_TEMPLATE_INS (@TP_NAME,@TP_CREATE_DATE,@TP_DELETED)"
			Else
				sql = "execute procedure TREATMENT_PLAN_TEMPLATE_UPD (@TP_ID,@TP_NAME,@TP_CREATE_DATE,@TP_DELETED)"
			End If

			' The same four parameters are attached for both statements; the insert text names
			' only the last three.
			comm.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@TP_ID", FBDBFunction.IntNullToDBParam(item.ID())))
			comm.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@TP_NAME", FBDBFunction.StringToDBParam(item.Name(), True)))
			comm.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@TP_CREATE_DATE", FBDBFunction.DateNullToDBParam(item.CreateDate())))
			comm.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@TP_DELETED", FBDBFunction.BoolToDBParam(item.Deleted())))

			comm.CommandText = sql
			If (item.RowState() = ObjectState.Added) Then
				Dim reader As IDataReader = hdlr.executeQry(comm)
				If (reader.Read()) Then
					' The first column of the procedure's result row is taken as the new key.
					' AcceptChanges then marks the item Clean.
					item.ID = reader(0)
					item.AcceptChanges()
					reader.Close()
				Else
					reader.Close()
					' Thrown inside the Try, so the Catch below frees h with True and rethrows
					' this exception.
					Throw New System.Exception("Insert ID Not retrieved")
				End If
			ElseIf (item.RowState() = ObjectState.Modified) Then
				hdlr.executeCmd(comm)
			End If

			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, True)
			Throw
		End Try

	End Sub
	''' <summary>
	''' Like Save, but it also writes the visits on the same handler. Because of the early exits,
	''' visit changes under a Clean plan are not written by this call.
	''' </summary>
	Public Shared Sub SaveRecur(ByVal item As TreatmentPlanTemplate, Optional ByVal hdlr As IDBHandler = Nothing)
		If item.RowState = ObjectState.Clean Then Exit Sub
		If item.RowState = ObjectState.Detached Then Exit Sub
		Dim h As IDBHandler = Nothing
		If hdlr Is Nothing Then
			h = DBPoolHandlerFactory.GetInstance().getNewHandler()
			hdlr = h
		End If
		' isNew is set only when the insert returns a row. AcceptChanges has already made RowState
		' Clean by then, so this flag is what still tells the two paths apart.
		Dim isNew As Boolean = False
		Try
			Dim comm As System.Data.IDbCommand = hdlr.getCommand()

			Dim sql As String
			If (item.RowState() = ObjectState.Added) Then
				sql = "select * from TREATMENT_PLAN_TEMPLATE_INS (@TP_NAME,@TP_CREATE_DATE,@TP_DELETED)"
			Else
				sql = "execute procedure TREATMENT_PLAN_TEMPLATE_UPD (@TP_ID,@TP_NAME,@TP_CREATE_DATE,@TP_DELETED)"
			End If

			comm.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@TP_ID", FBDBFunction.IntNullToDBParam(item.ID())))
			comm.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@TP_NAME", FBDBFunction.StringToDBParam(item.Name(), True)))
			comm.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@TP_CREATE_DATE", FBDBFunction.DateNullToDBParam(item.CreateDate())))
			comm.Parameters.Add(New FirebirdSql.Data.FirebirdClient.FbParameter("@TP_DELETED", FBDBFunction.BoolToDBParam(item.Deleted())))

			comm.CommandText = sql
			If (item.RowState() = ObjectState.Added) Then
				Dim reader As IDataReader = hdlr.executeQry(comm)
				If (reader.Read()) Then
					isNew = True
					item.ID = reader(0)
					item.AcceptChanges()
					reader.Close()
				Else
					reader.Close()
					Throw New System.Exception("Insert ID Not retrieved")
				End If
			ElseIf (item.RowState() = ObjectState.Modified) Then
				hdlr.executeCmd(comm)
			End If

			If Not isNew Then
				' Runs only for a plan that already existed, before its live visits are saved. A
				' freshly inserted plan skips it.
				VisitTemplateDBLayer.DeletedForTreatment(item, hdlr)
			End If
			For Each child As Visit In item.VisitsList()
				If child.RowState <> ObjectState.Deleted AndAlso child.RowState <> ObjectState.Detached Then
					' Stamps each live visit with the plan's key. For a new plan this is the ID
					' just read, e.g. an insert returning 17 gives every saved visit TreatmentID
					' 17.
					child.TreatmentID = item.ID
					VisitTemplateDBLayer.SaveRecur(CType(child, VisitTemplate), hdlr)
				End If
			Next
			item.VisitsDirty = False

			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, True)
			Throw
		End Try

	End Sub

	''' <summary>
	''' Columns use the TPT_ prefix. The assignments run inside BeginEdit/EndEdit, and AcceptChanges
	''' runs after all of them, so the object ends in the state AcceptChanges sets, whatever the
	''' setters did.
	''' </summary>
	Public Shared Sub SetData(ByVal item As TreatmentPlanTemplate, ByVal reader As IDataReader)
		item.BeginEdit()
		item.ID() = FBDBFunction.DBToNullInt(reader, "TPT_ID")
		item.Name() = FBDBFunction.DBtoString(reader("TPT_NAME"))
		item.CreateDate() = FBDBFunction.DBToNullDate(reader("TPT_CREATE_DATE"))
		item.Deleted() = FBDBFunction.DBToBool(reader("TPT_DELETED"))
		item.AcceptChanges()
		item.EndEdit()
	End Sub
	Public Shared Function GetAll() As HList(Of TreatmentPlanTemplate)
		' Only rows whose TPT_DELETED holds '0' are returned, each with its visits loaded.
		Dim sql As String = "select * from TREATMENT_PLAN_TEMPLATE where TPT_DELETED = '0'"
		Return GetCollectionRecur(sql)
	End Function

	Public Shared Sub Delete(ByVal tp As TreatmentPlanTemplate, Optional ByVal hdlr As IDBHandler = Nothing)
		Dim h As IDBHandler = Nothing
		If hdlr Is Nothing Then
			h = DBPoolHandlerFactory.GetInstance().getNewHandler()
			hdlr = h
		End If
		Try

			' The plan's visits go through DeletedForTreatment before the plan row itself is
			' deleted, and both use the same handler.
			VisitTemplateDBLayer.DeletedForTreatment(tp, hdlr)
			hdlr.executeCmd("Delete from TREATMENT_PLAN_TEMPLATE where TPT_ID = " & tp.ID())
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance().freeDBHandler(h, True)
			Throw
		End Try
	End Sub

End Class
