' Maps HICAP_CLAIM rows to HicapClaim objects and back, using Firebird through pooled IDBHandler
' connections. Reads build SQL text, run it on a handler and fill each row through SetData. Save
' picks an insert or update procedure from the item's RowState and writes the returned key and
' timestamps back onto the item. SaveHicapClaimSucess runs a whole claim on one handler: the claim
' first so its ID exists, then each detail stamped with that ID, then one payment per voucher with
' an amount to pay. Every method that takes a handler from the pool hands it back through
' freeDBHandler, passing False on success and True when an exception escapes, and then rethrows.
Imports HWSCommon
Imports GPC.Application.Common
Imports FirebirdSql.Data.FirebirdClient
Imports GPC.HIC.Interfaces


Public Class HicapClaimDBLayer
	Private Const TABLE_NAME As String = "HICAP_CLAIM"

	''' <summary>
	''' Runs sql and builds a HicapClaim from the first row only, returning Nothing when the query
	''' yields no rows. When hdlr is omitted, a pooled handler is taken and kept in internalHdlr.
	''' When the caller supplies hdlr, internalHdlr stays Nothing, and Nothing is what freeDBHandler
	''' receives.
	''' </summary>
	Private Overloads Shared Function GetSingle(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As HicapClaim
		Dim internalHdlr As IDBHandler = Nothing
		Dim ret As HicapClaim = Nothing
		If hdlr Is Nothing Then
			internalHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
			hdlr = internalHdlr
		End If
		Try
			Dim reader As IDataReader = hdlr.executeQry(sql)
			If reader.Read Then
				ret = New HicapClaim
				SetData(ret, reader)
			End If
			' The reader is closed before the handler is released. If an exception is thrown, this
			' line is skipped and the Catch releases the handler with the failure flag instead.
			reader.Close()
			DBPoolHandlerFactory.GetInstance.freeDBHandler(internalHdlr, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance.freeDBHandler(internalHdlr, True)
			Throw
		End Try
		Return ret
	End Function
	''' <summary>
	''' Same pattern as GetSingle but reads every row. With no rows the result is an empty HList,
	''' never Nothing.
	''' </summary>
	Private Overloads Shared Function GetCollection(ByVal sql As String, Optional ByVal hdlr As IDBHandler = Nothing) As HList(Of HicapClaim)
		Dim internalHdlr As IDBHandler = Nothing
		Dim ret As New HList(Of HicapClaim)
		Dim obj As HicapClaim = Nothing
		If hdlr Is Nothing Then
			internalHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
			hdlr = internalHdlr
		End If
		Try
			Dim reader As IDataReader = hdlr.executeQry(sql)
			Do While reader.Read
				' A fresh HicapClaim is made for each row, so every list entry is a separate
				' object filled by SetData.
				obj = New HicapClaim
				SetData(obj, reader)
				ret.Add(obj)
			Loop
			reader.Close()
			DBPoolHandlerFactory.GetInstance.freeDBHandler(internalHdlr, False)
		Catch ex As Exception
			DBPoolHandlerFactory.GetInstance.freeDBHandler(internalHdlr, True)
			Throw
		End Try
		Return ret
	End Function

    ''' <summary>
    ''' ID is an Integer, so it is concatenated as a plain number: ID 42 gives "select * from
    ''' HICAP_CLAIM where ID = 42". Runs on its own pooled handler and returns Nothing if no row
    ''' matches.
    ''' </summary>
    Public Overloads Shared Function GetByID(ByVal ID As Integer) As HicapClaim
        Dim sql As String = "select * from HICAP_CLAIM where ID = " & ID
        Dim ret As HicapClaim = GetSingle(sql)
        Return ret
    End Function
    ''' <summary>
    ''' Persists one claim according to RowState: Unchanged does nothing, Added runs the
    ''' HICAP_CLAIM_INS procedure and Modified runs HICAP_CLAIM_UPD. Passing hdlr lets the save
    ''' share a handler with other work, as SaveHicapClaimSucess does; without it, a pooled handler
    ''' is used for this call only.
    ''' </summary>
    Public Overloads Shared Sub Save(ByVal item As HicapClaim, Optional ByVal hdlr As IDBHandler = Nothing)
        If Not item.RowState = ObjectState.Unchanged Then
            If item.RowState = ObjectState.Deleted Then
            Else
                Dim internalHdlr As IDBHandler = Nothing
                If hdlr Is Nothing Then
                    internalHdlr = DBPoolHandlerFactory.GetInstance.getNewHandler
                    hdlr = internalHdlr
                End If
                Try
                    Dim cmd As IDbCommand = hdlr.getCommand
                    Dim sql As String
                    ' Both procedures are called as select * from PROC(params), so the values they
                    ' return come back as a result row that is read further down.
                    If item.RowState = ObjectState.Added Then
                        sql = "select * from HICAP_CLAIM_INS " & _
                        "(@HC_CREATE_DATE,@HC_R_R_N,@HC_TRANSACTION_AMOUNT,@HC_PROVIDER_NUMBER_ID" & _
                        ",@HC_PRIMARY_ACCOUNT_NUMBER,@HC_MERCHANT_NUMBER,@HC_HEALTH_FUND" & _
                        ",@HC_TERMINAL_NUMBER,@HC_TRANSACTION_DATE,@HC_TOTAL_CLAIM" & _
                        ",@HC_TOTAL_BENEFIT,@HC_CARD_NUMBER,@HC_MEMBERSHIP_NUMBER,@HC_RESPONSE_CODE" & _
                        ",@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
                    Else
                        sql = "select * from HICAP_CLAIM_UPD " & _
                        "(@HC_ID,@HC_CREATE_DATE,@HC_R_R_N,@HC_TRANSACTION_AMOUNT,@HC_PROVIDER_NUMBER_ID" & _
                        ",@HC_PRIMARY_ACCOUNT_NUMBER,@HC_MERCHANT_NUMBER,@HC_HEALTH_FUND" & _
                        ",@HC_TERMINAL_NUMBER,@HC_TRANSACTION_DATE,@HC_TOTAL_CLAIM" & _
                        ",@HC_TOTAL_BENEFIT,@HC_CARD_NUMBER,@HC_MEMBERSHIP_NUMBER,@HC_RESPONSE_CODE" & _
                        ",@LASTUPDATEDBYCODE,@CREATEDTIMESTAMP,@LASTUPDATEDTIMESTAMP)"
                    End If
                    ' The same parameter set is added for either procedure, each value going
                    ' through the FBDBFunction helper that matches its type.
                    cmd.Parameters.Add(New FbParameter("@HC_ID", FBDBFunction.IntNullToDBParam(item.ID)))
                    cmd.Parameters.Add(New FbParameter("@HC_CREATE_DATE", FBDBFunction.DateNullToDBParam(item.CreateDate)))
                    ' RRN is written through the blob helper, while SetData reads it back with the
                    ' string helper.
                    cmd.Parameters.Add(New FbParameter("@HC_R_R_N", FBDBFunction.BlobToDBParam(item.RRN)))
                    cmd.Parameters.Add(New FbParameter("@HC_TRANSACTION_AMOUNT", FBDBFunction.DecNullToDBParam(item.TransactionAmount)))
                    cmd.Parameters.Add(New FbParameter("@HC_PROVIDER_NUMBER_ID", FBDBFunction.StringToDBParam(item.ProviderNumberID, True)))
                    cmd.Parameters.Add(New FbParameter("@HC_PRIMARY_ACCOUNT_NUMBER", FBDBFunction.StringToDBParam(item.PrimaryAccountNumber, True)))
                    cmd.Parameters.Add(New FbParameter("@HC_MERCHANT_NUMBER", FBDBFunction.StringToDBParam(item.MerchantNumber, True)))
                    cmd.Parameters.Add(New FbParameter("@HC_HEALTH_FUND", FBDBFunction.StringToDBParam(item.HealthFund, True)))
                    cmd.Parameters.Add(New FbParameter("@HC_TERMINAL_NUMBER", FBDBFunction.StringToDBParam(item.TerminalNumber, True)))
                    cmd.Parameters.Add(New FbParameter("@HC_TRANSACTION_DATE", FBDBFunction.DateNullToDBParam(item.TransactionDate)))
                    cmd.Parameters.Add(New FbParameter("@HC_TOTAL_CLAIM", FBDBFunction.DecNullToDBParam(item.TotalClaim)))
                    cmd.Parameters.Add(New FbParameter("@HC_TOTAL_BENEFIT", FBDBFunction.DecNullToDBParam(item.TotalBenefit)))
                    cmd.Parameters.Add(New FbParameter("@HC_CARD_NUMBER", FBDBFunction.StringToDBParam(item.CardNumber, True)))
                    cmd.Parameters.Add(New FbParameter("@HC_MEMBERSHIP_NUMBER", FBDBFunction.StringToDBParam(item.MembershipNumber, True)))
                    cmd.Parameters.Add(New FbParameter("@HC_RESPONSE_CODE", FBDBFunction.StringToDBParam(item.ResponseCode, True)))
                    cmd.Parameters.Add(New FbParameter("@LASTUPDATEDBYCODE", FBDBFunction.StringToDBParam(item.LastUpdatedByCode, True)))
                    cmd.Parameters.Add(New FbParameter("@CREATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.CreatedTimestamp)))
                    cmd.Parameters.Add(New FbParameter("@LASTUPDATEDTIMESTAMP", FBDBFunction.TimestampNullToDBParam(item.LastUpdatedTimestamp)))
                    cmd.CommandText = sql

                    If item.RowState = ObjectState.Added Then
                        ' Column 0 of the returned row is taken as the new key and the LastUpdated
                        ' column as the stored timestamp. A new row is given that same value as
                        ' its created timestamp.
                        Using reader As IDataReader = hdlr.executeQry(cmd)
                        If reader.Read Then
                            item.ID = CInt(reader.Item(0))
                            item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LastUpdated"))
                            item.CreatedTimestamp = item.LastUpdatedTimestamp
                            ' Marks the item as saved only after the key and timestamps have been
                            ' copied from the row.
                            item.AcceptChanges()
                        Else
                            ' An insert that returns no row is treated as a failure; the Catch
                            ' below releases the handler with the failure flag and rethrows.
                            Throw New Exception("Insert ID Not retrieved")
                        End If
                        End Using
                    ElseIf item.RowState = ObjectState.Modified Then
                        Using reader As IDataReader = hdlr.executeQry(cmd)
                        If reader.Read Then
                            ' An update refreshes only LastUpdatedTimestamp; ID and
                            ' CreatedTimestamp keep the values the item already had.
                            item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader("LastUpdated"))
                            item.AcceptChanges()
                        Else
                            Throw New Exception("Timestamp Not retrieved")
                        End If
                        End Using
                    End If

                    DBPoolHandlerFactory.GetInstance.freeDBHandler(internalHdlr, False)
                Catch ex As Exception
                    DBPoolHandlerFactory.GetInstance.freeDBHandler(internalHdlr, True)
                    Throw
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies one reader row into item between BeginEdit and EndEdit, calling AcceptChanges before
    ''' EndEdit, so a freshly loaded object reports no pending changes. Columns are looked up by
    ''' name, so the query must return every column read here.
    ''' </summary>
    Public Overloads Shared Sub SetData(ByVal item As HicapClaim, ByVal reader As IDataReader)
        item.BeginEdit()
        ' The integer and decimal helpers take the reader and a column name, while the other
        ' helpers take the column value already fetched.
        item.ID = FBDBFunction.DBToNullInt(reader, "HC_ID")
        item.CreateDate = FBDBFunction.DBToNullDate(reader.Item("HC_CREATE_DATE"))
        item.RRN = FBDBFunction.DBtoString(reader.Item("HC_R_R_N"))

        item.TransactionAmount = FBDBFunction.DBToNullDecimal(reader, "HC_TRANSACTION_AMOUNT")
        item.ProviderNumberID = FBDBFunction.DBtoString(reader.Item("HC_PROVIDER_NUMBER_ID"))
        item.PrimaryAccountNumber = FBDBFunction.DBtoString(reader.Item("HC_PRIMARY_ACCOUNT_NUMBER"))
        item.MerchantNumber = FBDBFunction.DBtoString(reader.Item("HC_MERCHANT_NUMBER"))
        item.HealthFund = FBDBFunction.DBtoString(reader.Item("HC_HEALTH_FUND"))
        item.TerminalNumber = FBDBFunction.DBtoString(reader.Item("HC_TERMINAL_NUMBER"))
        item.TransactionDate = FBDBFunction.DBToNullDate(reader.Item("HC_TRANSACTION_DATE"))
        item.TotalClaim = FBDBFunction.DBToNullDecimal(reader, "HC_TOTAL_CLAIM")
        item.TotalBenefit = FBDBFunction.DBToNullDecimal(reader, "HC_TOTAL_BENEFIT")
        item.CardNumber = FBDBFunction.DBtoString(reader.Item("HC_CARD_NUMBER"))
        item.MembershipNumber = FBDBFunction.DBtoString(reader.Item("HC_MEMBERSHIP_NUMBER"))
        item.ResponseCode = FBDBFunction.DBtoString(reader.Item("HC_RESPONSE_CODE"))
        item.LastUpdatedByCode = FBDBFunction.DBtoString(reader.Item("LASTUPDATEDBYCODE"))
        item.CreatedTimestamp = FBDBFunction.DBToNullTimestamp(reader.Item("CREATEDTIMESTAMP"))
        item.LastUpdatedTimestamp = FBDBFunction.DBToNullTimestamp(reader.Item("LASTUPDATEDTIMESTAMP"))
        item.AcceptChanges()
        item.EndEdit()
    End Sub


    ' This will save the Claim and all its details
    Public Shared Sub SaveHicapClaimSucess(ByVal vclm As HicapClaim)
        ' One handler is taken for the whole operation and passed to every save below, so the
        ' claim, its details and its payments all use it. It is released once, with the failure
        ' flag if any step throws.
        Dim hdlr As IDBHandler = Nothing
        hdlr = DBPoolHandlerFactory.GetInstance.getNewHandler()
        Dim detail As HicapClaimDetail

        Try
            ' The claim is saved first because an insert is what sets vclm.ID, which each detail
            ' and each payment then copies.
            Save(vclm, hdlr)
            For Each detail In vclm.ClaimDetails
                ' Every detail is given the claim's ID before its own save, replacing whatever
                ' ClaimID it held.
                detail.ClaimID = vclm.ID
                HicapClaimDetailDBLayer.Save(detail, hdlr)
            Next
            ' Payments are created last, after the claim and its details have been saved on the
            ' same handler.
            CreatePaymentsForClaim(vclm, hdlr)
        Catch ex As Exception
            DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, True)
            Throw
        End Try
        DBPoolHandlerFactory.GetInstance.freeDBHandler(hdlr, False)
    End Sub

    ' Create the payments for the vouchers of the claim
    Private Shared Sub CreatePaymentsForClaim(ByVal vclm As HicapClaim, ByVal hdlr As IDBHandler)
        Dim vch As Voucher, pb As PatientBills, pmt As Payment, pmgr As PaymentManager
        Dim vchs As HList(Of Voucher)
        ' Builds and saves one Payment for each voucher whose ToPayMedicareReport is above zero;
        ' vouchers at zero or below are skipped.
        For Each vch In vclm.Vouchers
            If vch.ToPayMedicareReport > 0 AndAlso _
                     vch.ToPayMedicareReport > 0 Then
                ' BillID is the voucher's ID, and the payer name fields are copied from the
                ' voucher's To fields. HicapClaimID links the payment back to this claim.
                pmt = New Payment
                pmt.BillID = vch.ID
                pmt.BeginEdit()
                pmt.PaidByTitle = vch.ToTitle
                pmt.PaidByLastName = vch.ToLname
                pmt.PaidByFirstName = vch.ToFname
                pmt.PaidByMI = vch.ToMi
                pmt.HicapClaimID = vclm.ID
                pmt.EndEdit()
                pmt.PaymentRcvdDate = Today
                pmt.HicapClaimID = vclm.ID
                pb = New PatientBills
                vchs = New HList(Of Voucher)
                vchs.Add(vch)
                pmgr = New PaymentManager
                ' SetPayment runs before PaymentAmount is read on the next line, so
                ' OnlineBankingAmount takes whatever amount the payment holds after that call.
                pmgr.SetPayment(vch, pmt)
                pmt.OnlineBankingAmount = pmt.PaymentAmount
                PaymentDBLayer.Save(pmt, hdlr)
                ' Called with pmt.PaymentID after PaymentDBLayer.Save, on the same handler as the
                ' claim.
                PaymentDBLayer.DummyUpdateToTriggerBanking(pmt.PaymentID, hdlr)
            End If
        Next
    End Sub
End Class
