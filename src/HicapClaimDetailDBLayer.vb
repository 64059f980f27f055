' Maps rows of the HICAP_CLAIM_DETAIL table to HicapClaimDetail objects, and writes changed
' objects back through insert and update stored procedures. Reads build SQL text and run it on a
' handler. If the caller passes no handler, one is borrowed from the pool. SetData then copies
' each row into an object and marks it unchanged. Save picks the insert or update procedure from
' the object's row state and binds every field as a parameter. It then copies the generated key
' and timestamps back onto the object. Each method frees only the handler it borrowed itself, with
' a flag that is True when an exception escapes.
Imports HWSCommon
Imports GPC.Application.Common
Imports FirebirdSql.Data.FirebirdClient

'''<summary>
''' <para>[Description : This is DBLayer component of HicapClaimDetail class]</para>
'''</summary>
Public Class HicapClaimDetailDBLayer     

 ''' <summary>
	''' DBLayer Table name
	''' </summary>
	Private Const TABLE_NAME As String = "HICAP_CLAIM_DETAIL"

#Region "Private Get..."
	''' <summary>
		''' Return one HicapClaimDetail object
		''' </summary>
        Private Shared Function GetSingle(Byval sql As String, Optional hdlr As IDBHandler = Nothing) As HicapClaimDetail
		' newHdlr stays Nothing when the caller supplies a handler, and only newHdlr is passed to
		' freeDBHandler. A caller's handler is therefore never handed to the pool here.
		Dim newHdlr As IDBHandler = Nothing
		Dim oRtn As HicapClaimDetail = Nothing
		If hdlr Is Nothing Then
			newHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
			hdlr = newHdlr
		End If
		
		Try
			Dim oReader As IDataReader = hdlr.executeQry(sql)
			
			' Only the first row is read and any further rows are ignored. An empty result leaves
			' oRtn as Nothing.
			If oReader.Read Then
				oRtn = New HicapClaimDetail
				SetData(oRtn, oReader)
			End If
			
			oReader.Close()
		
			' The second argument is False on this success path and True in the Catch block below.
			DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr, True)
			' A bare Throw rethrows the original exception after the pooled handler has been freed
			' with the failure flag.
			Throw
		End Try
		
		Return oRtn

	End Function	

	''' <summary>
		''' Return collection of HicapClaimDetail objects.
		''' </summary>
        Private Shared Function GetCollection(Byval sql As String, Optional hdlr As IDBHandler = Nothing) As HList(Of HicapClaimDetail)
		Dim newHdlr As IDBHandler = Nothing
		Dim oRtn As New HList(Of HicapClaimDetail)
		Dim item As HicapClaimDetail = Nothing
		If hdlr Is Nothing Then
			newHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
			hdlr = newHdlr
		End If
		
		Try
			Dim oReader As IDataReader = hdlr.executeQry(sql)
			
			' Each row becomes a new object. An empty result returns an empty list rather than
			' Nothing.
			Do While oReader.Read
				item = New HicapClaimDetail
				SetData(item, oReader)
				oRtn.Add(item)
			Loop
			
			oReader.Close()
			
			DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr, True)
			Throw
		End Try
		
		Return oRtn
	End Function
#End Region

#Region "Public Get..."
  Public Shared Function GetByID(ByVal ID As Integer) As HicapClaimDetail
   
        ' The Integer is concatenated into the SQL text. For example, ID 42 gives "select * from
        ' HICAP_CLAIM_DETAIL where ID = 42".
        Dim sql As String = "select * from " & TABLE_NAME _
  & " where ID = " & ID  
        
        ' No handler is passed, so GetSingle takes one from the pool and frees it itself.
        Return GetSingle(sql)

   End Function
#End Region

#Region "Save"
	''' <summary>
		''' This function save / update database.
		''' </summary>
		Public Shared Sub Save(ByVal item As HicapClaimDetail, Optional ByVal hdlr As IDBHandler = Nothing)
		' Only save/update the record if it is dirty
		If item.RowState = ObjectState.Unmodified Then
			Exit Sub
		End If
		' Ignore - record is already deleted
		If item.RowState = ObjectState.Deleted Then
			Exit Sub
		End If
		' Unmodified and Deleted items have already returned, so no handler is taken for them.
		Dim newHdlr As IDBHandler = Nothing
		If hdlr Is Nothing Then
			newHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
			hdlr = newHdlr
		End If
		Try
			Dim cmd As IDbCommand = hdlr.getCommand
			Dim sql As String
			
            ' Any row state other than Added selects the update procedure, which takes @HCD_ID as
            ' its first argument.
            If item.RowState = ObjectState.Added Then
                sql = "select * from HICAP_CLAIM_DETAIL_INS (@HCD_CLAIM_ID,@HCD_VOUCHER_ID,@HCD_SERVICE_ID,@HCD_PATIENT_ID,@HCD_ITEM_NUM,@HCD_BODY_PART_NUM,@HCD_DATE_OF_SERVICE,@HCD_CLAIM_AMOUNT,@HCD_BENEFIT_AMOUNT,@HCD_RESPONSE_CODE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
            Else
                sql = "select * from HICAP_CLAIM_DETAIL_UPD (@HCD_ID,@HCD_CLAIM_ID,@HCD_VOUCHER_ID,@HCD_SERVICE_ID,@HCD_PATIENT_ID,@HCD_ITEM_NUM,@HCD_BODY_PART_NUM,@HCD_DATE_OF_SERVICE,@HCD_CLAIM_AMOUNT,@HCD_BENEFIT_AMOUNT,@HCD_RESPONSE_CODE,@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
            End If


			' All fourteen parameters are added for both procedures, including @HCD_ID, which the
			' insert SQL does not reference.
			cmd.Parameters.Add(New FbParameter("@HCD_ID", FBDBFunction.IntNullToDBParam(item.ID))) '0 - Integer
			cmd.Parameters.Add(New FbParameter("@HCD_CLAIM_ID", FBDBFunction.IntNullToDBParam(item.ClaimID))) '0 - Integer
			cmd.Parameters.Add(New FbParameter("@HCD_VOUCHER_ID", FBDBFunction.IntNullToDBParam(item.VoucherID))) '0 - Integer
			cmd.Parameters.Add(New FbParameter("@HCD_SERVICE_ID", FBDBFunction.IntNullToDBParam(item.ServiceID))) '0 - Integer
			cmd.Parameters.Add(New FbParameter("@HCD_PATIENT_ID", FBDBFunction.StringToDBParam(item.PatientID, True))) '-4 - String
			cmd.Parameters.Add(New FbParameter("@HCD_ITEM_NUM", FBDBFunction.StringToDBParam(item.ItemNum, True))) '-4 - String
			cmd.Parameters.Add(New FbParameter("@HCD_BODY_PART_NUM", FBDBFunction.StringToDBParam(item.BodyPartNum, True))) '-4 - String
			' DateOfService goes through the string converter, so it is bound as text.
			cmd.Parameters.Add(New FbParameter("@HCD_DATE_OF_SERVICE", FBDBFunction.StringToDBParam(item.DateOfService, True))) '-3 - Date
			cmd.Parameters.Add(New FbParameter("@HCD_CLAIM_AMOUNT", FBDBFunction.DecNullToDBParam(item.ClaimAmount))) '-5 - Decimal
			cmd.Parameters.Add(New FbParameter("@HCD_BENEFIT_AMOUNT", FBDBFunction.DecNullToDBParam(item.BenefitAmount))) '-5 - Decimal
			cmd.Parameters.Add(New FbParameter("@HCD_RESPONSE_CODE", FBDBFunction.StringToDBParam(item.ResponseCode, True))) '-4 - String
			cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True))) '-4 - String
			cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp))) '-1 - Timestamp
			cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp))) '-1 - Timestamp

	
			cmd.CommandText = sql
	
			' Only Added and Modified items execute the command. Any other state leaves it built
			' but unexecuted.
			If (item.RowState = ObjectState.Added) Then' Create New
				Using reader As IDataReader = hdlr.executeQry(cmd)
				If reader.Read Then
                    ' The first column of the returned row is taken as the new key. Its
                    ' LastUpdated column then fills both timestamps, so after an insert
                    ' CreatedTimestamp equals LastUpdatedTimestamp.
                    item.ID = CInt(reader(0))
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LastUpdated"))
                    item.CreatedTimestamp = item.LastUpdatedTimestamp
					' AcceptChanges runs after the returned values are set, so the object reads as
					' unmodified and a repeated Save exits early.
					item.AcceptChanges()
				Else
					' This exception reaches the Catch block, which frees the pooled handler with
					' the failure flag and rethrows.
					Throw New Exception("Insert ID Not retrieved")
				End If
				End Using
			ElseIf item.RowState = ObjectState.Modified Then
                ' An update refreshes only LastUpdatedTimestamp. The key and CreatedTimestamp keep
                ' their current values.
                Using reader As IDataReader = hdlr.executeQry(cmd)
                If reader.Read Then
                    item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LastUpdated"))
                    item.AcceptChanges()
                Else
                    Throw New Exception("Timestamp Not retrieved")
                End If
                End Using
			End If
			
			DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance.freeDBHandler(newHdlr, True)
			Throw
		End Try
	End Sub
#End Region


#Region "Set Object Data"
	''' <summary>
	'''   Set Object Data
	''' </summary>
	Public Shared Sub SetData(Byval item as HicapClaimDetail, Byval reader As IDataReader)
		' The field assignments are bracketed by BeginEdit and EndEdit. AcceptChanges runs before
		' EndEdit, so loading a row leaves the object unmodified instead of dirty.
		item.BeginEdit()	

		item.ID = FBDBFunction.DBToNullInt(reader, "HCD_ID") 
		item.ClaimID = FBDBFunction.DBToNullInt(reader, "HCD_CLAIM_ID") 
		item.VoucherID = FBDBFunction.DBToNullInt(reader, "HCD_VOUCHER_ID") 
		item.ServiceID = FBDBFunction.DBToNullInt(reader, "HCD_SERVICE_ID") 
		item.PatientID = FBDBFunction.DBtoString(reader("HCD_PATIENT_ID")) 
		item.ItemNum = FBDBFunction.DBtoString(reader("HCD_ITEM_NUM")) 
		item.BodyPartNum = FBDBFunction.DBtoString(reader("HCD_BODY_PART_NUM")) 
		item.DateOfService = FBDBFunction.DBtoString(reader("HCD_DATE_OF_SERVICE")) 
        ' CDec converts the value returned by DBToNullDecimal into the Decimal assigned to the
        ' property.
        item.ClaimAmount = CDec(FBDBFunction.DBToNullDecimal(reader, "HCD_CLAIM_AMOUNT"))
        item.BenefitAmount = CDec(FBDBFunction.DBToNullDecimal(reader, "HCD_BENEFIT_AMOUNT"))

		item.ResponseCode = FBDBFunction.DBtoString(reader("HCD_RESPONSE_CODE")) 
		item.LastUpdatedByCode = FBDBFunction.DBtoString(reader("LASTUPDATEDBYCODE")) 		
		' The timestamps are read from the CREATEDTIMESTAMP and LASTUPDATEDTIMESTAMP columns. Save
		' reads the procedure's LastUpdated column instead.
		item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("CREATEDTIMESTAMP")) 
		item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LASTUPDATEDTIMESTAMP")) 

		item.AcceptChanges()
		item.EndEdit()
	End Sub
#End Region

End Class
